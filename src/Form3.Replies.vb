' Interprets each rx string in ProcessRX and turns loaded G-code into lines to send. Lines
' starting with "<" go to StatusMsg. Lines starting with Grbl, benbox or echo:Marlin choose the
' controller flavour, and a Grbl line also starts a $$ settings read whose $ lines update menu
' checks; later $ lines are printed with descriptions. While SendGrbl is True, "ok" and "error"
' lines drive the streaming of SendLines: each acknowledged line credits its length plus TxAdd
' back to GrblFree, and LinesOK, LinesSent and LinesTotal track progress. StripData rebuilds
' SendLines and PreviewLines from Form1.FileLines, rewriting commands for the chosen flavour, and
' DisplayGCode fills GCodeTB and then calls StripData, CalcDistance and PrintEstimateTime in that
' order.
Partial Public Class Form3
    Inherits System.Windows.Forms.Form

    Private cursorkeys As Boolean = True
    Private loadedfrate As Single = 0

    Private Const GrblBuffer As Integer = 117
    ''' <summary>
    ''' GrblFree starts at GrblBuffer, and ProcessRX credits it back as lines are acknowledged; with
    ''' TxAdd 1, acknowledging "G1X10Y20" (8 characters) adds 9.
    ''' </summary>
    Private GrblFree As Integer = GrblBuffer
    ''' <summary>
    ''' True while a file is being streamed. ProcessRX only does line accounting while it is set,
    ''' and clears it when the last line is acknowledged, or for benbox once every line has been
    ''' sent.
    ''' </summary>
    Private SendGrbl As Boolean = False
    Private StopWatch As New Stopwatch
    ''' <summary>
    ''' Extra bytes credited per acknowledged line on top of its text length. ProcessRX sets it to 2
    ''' when rx starts with benbox or echo:Marlin, and back to 1 on a Grbl line.
    ''' </summary>
    Private TxAdd As Integer = 1
    ' Set when the first of the two replies to a two-line entry has come.
    Private firstOK As Boolean = False

    ''' <summary>
    ''' Each inverted mask is 255 minus its mask (254, 253, 251), so And-ing a byte with it clears
    ''' just that axis bit and keeps the other seven.
    ''' </summary>
    Dim xmask = 1, ymask = 2, zmask = 4, xmaskinv = 254, ymaskinv = 253, zmaskinv = 251

    Public defaultlist As New List(Of String)
    Dim rxLineEnd As String = vbCrLf
    Public f6outputline1 As String = ""
    Public f6outputline2 As String = ""
    Public f6ok As Boolean = False

    ''' <summary>
    ''' Order matters: status lines are peeled off first; then, with SendGrbl False, the text is
    ''' matched against banners, settings and errors; then mode 1 is consumed; and only while
    ''' sending are ok and error lines used to free buffer space and send more. Every exit except
    ''' the one for ignored status lines clears RXworking.
    ''' </summary>
    Private Sub ProcessRX(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim txt As String = ""
        Dim defaultValue As String = ""

        ' An empty rx skips this block and matches none of the prefix tests below, so it changes
        ' nothing but RXworking.
        If rx.Length > 0 Then
            ' With DebugCB in its indeterminate state the status line is echoed as well. Unless
            ' rtStatus is True the method stops here, so status lines never reach the counting
            ' below.
            If Strings.Left(rx, 1) = "<" Then   ' regular status message, otherwise output
                If DebugCB.CheckState = CheckState.Indeterminate Then
                    MessageTB.AppendText(rx + vbCrLf)
                End If
                StatusMsg()
                If rtStatus = False Then 'ignore any other status message
                    Exit Sub
                End If
            End If
        End If

        ' Outside a send, OKCount counts "ok" replies, and an "error:" reply forces it to 999 so any
        ' count check sees the failure.
        If Not SendGrbl Then
            If Strings.Left(rx, 2) = "ok" Then
                OKCount += 1
            End If
            If Strings.Left(rx, 6) = "error:" Then
                OKCount = 999
            End If

            ' This chain is separate from the checks above, so an "error:" line both sets OKCount
            ' and reaches the error branch below, which echoes it when DebugCB is checked. Only
            ' the first matching prefix in the chain is handled.
            If Strings.Left(rx, 6) = "benbox" Then
                benbox = True
                GrbldefaultToolStripMenuItem.Checked = False
                BenboxToolStripMenuItem.Checked = True
                LaserD12ToolStripMenuItem.Checked = False
                LaserBotExperimentalToolStripMenuItem.Checked = False
                Button6.Enabled = False
                Button7.Enabled = False
                Button8.Enabled = False
                TxAdd = 2
            ElseIf Strings.Left(rx, 11) = "echo:Marlin" Then
                marlin = True
                GrbldefaultToolStripMenuItem.Checked = False
                BenboxToolStripMenuItem.Checked = False
                LaserD12ToolStripMenuItem.Checked = False
                LaserBotExperimentalToolStripMenuItem.Checked = True
                Button6.Enabled = False
                Button7.Enabled = False
                Button8.Enabled = False
                TxAdd = 2
            ElseIf Strings.Left(rx, 4) = "Grbl" Then
                benbox = False
                BenboxToolStripMenuItem.Checked = False
                ' Falls back to the default Grbl item only when no other flavour item is checked,
                ' so a chosen D12 or LaserBot item is kept.
                If GrbldefaultToolStripMenuItem.Checked = False AndAlso LaserD12ToolStripMenuItem.Checked = False AndAlso LaserBotExperimentalToolStripMenuItem.Checked = False Then GrbldefaultToolStripMenuItem.Checked = True
                ' Only a "Grbl 1." prefix sets grblver 1; "Grbl J-" and any other Grbl line give
                ' 0, which later keeps $ lines unannotated. For version 1, a 250 status interval
                ' triggers the fast-status menu item's click.
                If Strings.Left(rx, 7) = "Grbl 1." Then
                    grblver = 1
                    If StatusTimer.Interval = 250 Then FastStatusToolStripMenuItem.PerformClick()
                ElseIf Strings.Left(rx, 7) = "Grbl J-" Then
                    grblver = 0
                Else
                    grblver = 0

                End If
                benbox = False
                Button6.Enabled = True
                Button7.Enabled = True
                Button8.Enabled = True
                TxAdd = 1
                ' With DebugCB checked the raw line is shown. Otherwise the first Grbl line while
                ' grbl is False prints a version: "Grbl 1.1f ['$' for help]" gives Mid(rx, 6, 4) =
                ' "1.1f", so "Grbl 1.1f Ready". Later Grbl lines print only "Ready".
                If DebugCB.Checked = True Then
                    MessageTB.AppendText(rx + vbCrLf)
                Else
                    If grbl = False Then

                        If grblver = 0 Then
                            MessageTB.AppendText("Grbl Ready" & vbCrLf)
                        Else
                            MessageTB.AppendText("Grbl " & Mid(rx, 6, 4) & " Ready" & vbCrLf)
                        End If
                    Else
                        MessageTB.AppendText("Ready" & vbCrLf)
                    End If
                End If
                grbl = True
                ' Request the settings. While ReadingSettings is True the $ replies only update menu checks
                ' and are not printed. The $132= line ends this phase.
                ReadingSettings = True
                ' AxisDir stays -1 until a $3= line sets it, so -1 means no direction mask has
                ' been read since this request.
                AxisDir = -1
                Call SendLine("$$")

            ElseIf rx = "[Caution: Unlocked]" Then
                MessageTB.AppendText("Alarm Cleared" & vbCrLf)
                mode = 0
                Button1.Visible = False

            ElseIf Strings.Left(rx, 5) = "error" Then
                If DebugCB.Checked = True Then
                    MessageTB.AppendText(rx + vbCrLf)
                End If
            ElseIf Strings.Left(rx, 3) = "$1=" AndAlso ReadingSettings = True Then
                ' Val of the text after "$1=" decides: "$1=255" checks HoldPosition, and any other
                ' value clears it. Sleep is offered only for grblver 1 with hold on.
                If Val(Strings.Right(rx, Len(rx) - 3)) = 255 Then
                    HoldPositionToolStripMenuItem.Checked = True
                Else
                    HoldPositionToolStripMenuItem.Checked = False
                End If
                If grblver = 1 AndAlso HoldPositionToolStripMenuItem.Checked = True Then
                    SleepToolStripMenuItem.Enabled = True
                Else
                    SleepToolStripMenuItem.Enabled = False
                End If
            ElseIf Strings.Left(rx, 3) = "$3=" AndAlso ReadingSettings = True Then
                ' Only the first character after "$3=" is read, which covers masks 0 to 7. For
                ' example "$3=5" has bits 1 and 4 set, so X and Z are checked as swapped and Y is
                ' not.
                AxisDir = CInt(Val(Mid(rx, 4, 1)))
                If (AxisDir And 1) <> 0 Then
                    SwapXAxisDirectionToolStripMenuItem.Checked = True
                Else
                    SwapXAxisDirectionToolStripMenuItem.Checked = False
                End If
                If (AxisDir And 2) <> 0 Then
                    SwapYAxisDirectionToolStripMenuItem.Checked = True
                Else
                    SwapYAxisDirectionToolStripMenuItem.Checked = False
                End If
                If (AxisDir And 4) <> 0 Then
                    SwapZAxisDirectionToolStripMenuItem.Checked = True
                Else
                    SwapZAxisDirectionToolStripMenuItem.Checked = False
                End If

            ElseIf Strings.Left(rx, 4) = "$22=" AndAlso ReadingSettings = True Then
                ' Reads one character, so "$22=1" checks homing switches. The home button image
                ' changes only if machinepos is True or machinehomed is False.
                If Not Val(Mid(rx, 5, 1)) = 0 Then
                    HomeSwitchesToolStripMenuItem.Checked = True
                Else
                    HomeSwitchesToolStripMenuItem.Checked = False
                End If
                If HomeSwitchesToolStripMenuItem.Checked = True AndAlso (machinepos = True Or machinehomed = False) Then
                    HomeButton.BackgroundImage = My.Resources.homer
                End If
            ElseIf Strings.Left(rx, 4) = "$32=" AndAlso ReadingSettings = True Then
                If Val(Mid(rx, 5, 1)) = 0 Then
                    LaserModeToolStripMenuItem.Checked = False
                Else
                    LaserModeToolStripMenuItem.Checked = True
                End If
            ElseIf Strings.Left(rx, 5) = "$120=" AndAlso ReadingSettings = True Then
                ' Mid takes four characters from position 6: "$120=500.000" gives "500." = 500,
                ' below 600, so reduced acceleration is checked; "$120=800.000" gives 800 and
                ' clears it.
                If Val(Mid(rx, 6, 4)) < 600 Then
                    ReducedAccelerationToolStripMenuItem.Checked = True
                Else
                    ReducedAccelerationToolStripMenuItem.Checked = False
                End If
            ElseIf Strings.Left(rx, 5) = "$132=" AndAlso ReadingSettings = True Then
                ReadingSettings = False

            ElseIf Strings.Left(rx, 1) = "$" AndAlso ReadingSettings = False Then    'display grbl parameters in readable form, except >= =132 as this is last line
                ' For grblver 1, each known prefix adds a description and a parenthesised value,
                ' so "$0=10" prints "$0=10 Step pulse, microseconds (10)". Every prefix includes
                ' the "=", so "$1=" never matches "$10=" and at most one If applies. An unlisted
                ' setting is printed with blank text.
                If grblver = 0 Then
                    MessageTB.AppendText(rx + vbCrLf)     'no change for onefive
                Else
                    txt = ""
                    defaultValue = ""
                    If Strings.Left(rx, 3) = "$0=" Then
                        txt = "Step pulse, microseconds"
                        defaultValue = "(10)"
                    End If
                    If Strings.Left(rx, 3) = "$1=" Then
                        txt = "Step idle delay, milliseconds"
                        defaultValue = "(25)"
                    End If
                    If Strings.Left(rx, 3) = "$2=" Then
                        txt = "Step port invert, mask"
                        defaultValue = "(0)"
                    End If
                    If Strings.Left(rx, 3) = "$3=" Then
                        txt = "Direction port invert, mask"
                        defaultValue = "(0)"
                    End If
                    If Strings.Left(rx, 3) = "$4=" Then
                        txt = "Step enable invert, boolean"
                        defaultValue = "(0)"
                    End If
                    If Strings.Left(rx, 3) = "$5=" Then
                        txt = "Limit pins invert, boolean"
                        defaultValue = "(0)"
                    End If
                    If Strings.Left(rx, 3) = "$6=" Then
                        txt = "Probe pin invert, boolean"
                        defaultValue = "(0)"
                    End If
                    If Strings.Left(rx, 4) = "$10=" Then
                        txt = "Status report, mask"
                        defaultValue = "(1)"
                    End If
                    If Strings.Left(rx, 4) = "$11=" Then
                        txt = "Junction deviation, mm"
                        defaultValue = "(0.020)"
                    End If
                    If Strings.Left(rx, 4) = "$12=" Then
                        txt = "Arc tolerance, mm"
                        defaultValue = "(0.020)"
                    End If
                    If Strings.Left(rx, 4) = "$13=" Then
                        txt = "Report inches, boolean"
                        defaultValue = "(0)"
                    End If
                    If Strings.Left(rx, 4) = "$20=" Then
                        txt = "Soft limits, boolean"
                        defaultValue = "(0)"
                    End If
                    If Strings.Left(rx, 4) = "$21=" Then
                        txt = "Hard limits, boolean"
                        defaultValue = "(0)"
                    End If
                    If Strings.Left(rx, 4) = "$22=" Then
                        txt = "Homing cycle, boolean"
                        defaultValue = "(0)"
                    End If
                    If Strings.Left(rx, 4) = "$23=" Then
                        txt = "Homing dir invert, mask"
                        defaultValue = "(0)"
                    End If
                    If Strings.Left(rx, 4) = "$24=" Then
                        txt = "Homing feed, mm/min"
                        defaultValue = "(100.000)"
                    End If
                    If Strings.Left(rx, 4) = "$25=" Then
                        txt = "Homing seek, mm/min"
                        defaultValue = "(1000.000)"
                    End If
                    If Strings.Left(rx, 4) = "$26=" Then
                        txt = "Homing debounce, milliseconds"
                        defaultValue = "(250)"
                    End If
                    If Strings.Left(rx, 4) = "$27=" Then
                        txt = "Homing pull-off, mm"
                        defaultValue = "(1.000)"
                    End If
                    If Strings.Left(rx, 4) = "$30=" Then
                        txt = "Max spindle speed, RPM"
                        defaultValue = "(255)"
                    End If
                    If Strings.Left(rx, 4) = "$31=" Then
                        txt = "Min spindle speed, RPM"
                        defaultValue = "(0)"
                    End If
                    If Strings.Left(rx, 4) = "$32=" Then
                        txt = "Laser mode, boolean"
                        defaultValue = "(1)"
                    End If
                    If Strings.Left(rx, 5) = "$100=" Then
                        txt = "X steps/mm"
                        defaultValue = "(80.000)"
                    End If
                    If Strings.Left(rx, 5) = "$101=" Then
                        txt = "Y steps/mm"
                        defaultValue = "(80.000)"
                    End If
                    If Strings.Left(rx, 5) = "$102=" Then
                        txt = "Z steps/mm"
                        defaultValue = "(80.000)"
                    End If
                    If Strings.Left(rx, 5) = "$110=" Then
                        txt = "X Max rate, mm/min"
                        defaultValue = "(5000.000)"
                    End If
                    If Strings.Left(rx, 5) = "$111=" Then
                        txt = "Y Max rate, mm/min"
                        defaultValue = "(5000.000)"
                    End If
                    If Strings.Left(rx, 5) = "$112=" Then
                        txt = "Z Max rate, mm/min"
                        defaultValue = "(5000.000)"
                    End If
                    If Strings.Left(rx, 5) = "$120=" Then
                        txt = "X Acceleration, mm/sec^2"
                        defaultValue = "(800.000)"
                    End If
                    If Strings.Left(rx, 5) = "$121=" Then
                        txt = "Y Acceleration, mm/sec^2"
                        defaultValue = "(800.000)"
                    End If
                    If Strings.Left(rx, 5) = "$122=" Then
                        txt = "Z Acceleration, mm/sec^2"
                        defaultValue = "(5000.000)"
                    End If
                    If Strings.Left(rx, 5) = "$130=" Then
                        txt = "X Max travel, mm"
                        defaultValue = "(400)"
                    End If
                    If Strings.Left(rx, 5) = "$131=" Then
                        txt = "Y Max travel, mm"
                        defaultValue = "(300)"
                    End If
                    If Strings.Left(rx, 5) = "$132=" Then
                        txt = "Z Max travel, mm"
                        defaultValue = "(200)"
                    End If
                    MessageTB.AppendText(rx + " " + txt + " " + defaultValue & vbCrLf)
                End If

            ElseIf Strings.Left(rx, 5) = "['$H'" Then
                'ok

            End If
            ' Clears RXworking on the non-sending path; with SendGrbl False the method then ends
            ' at the check below.
            RXworking = False

        End If
        ' mode 1 is consumed by a single line: it is reset and the method returns before any send
        ' accounting, even while SendGrbl is True.
        If mode = 1 Then
            mode = 0
            RXworking = False
            Exit Sub
        End If

        If Not SendGrbl Then Exit Sub
        ' With fail-safe on, the first "error" line during a send writes the single byte 24
        ' straight to SerialPort, outside the line queue, sets mode 9 and calls AbortSend. Without
        ' fail-safe, the error counts as an acknowledgement below and streaming goes on.
        If FailSafeModeToolStripMenuItem.Checked = True Then
            If Strings.Left(rx, 5) = "error" Then
                Dim buf(0) As Byte
                buf(0) = 24
                SerialPort.Write(buf, 0, 1)
                mode = 9
                RXworking = False
                MessageTB.AppendText("Error Detected!" & vbCrLf)
                System.Media.SystemSounds.Asterisk.Play()
                AbortSend()
                Exit Sub
            End If
        End If

        ' Only replies with "ok" at either end, or an "error" reply, advance the stream: Grbl answers
        ' each line with one of them. All other replies are ignored here.
        If Strings.Left(rx, 2) = "ok" = False AndAlso Strings.Right(rx, 2) = "ok" = False AndAlso Strings.Left(rx, 5) <> "error" Then
            RXworking = False
            Exit Sub
        End If
        ' Each reply acknowledges the oldest unacknowledged line, so its bytes are freed in order.
        ' This relies on exactly one reply per sent line; an entry that holds two lines (LaserBot's
        ' power command after a CRLF) gets two, and is freed at the second.
        If SendLines.Item(LinesOK).Contains(vbCrLf) AndAlso Not firstOK Then
            firstOK = True
            RXworking = False
            Exit Sub
        End If
        firstOK = False
        GrblFree += SendLines.Item(LinesOK).Length + TxAdd
        LinesOK += 1
        ' Normally the send finishes when every line is acknowledged, with a beep. For benbox it
        ' finishes once all lines are sent, without waiting for the remaining acknowledgements and
        ' without the beep. Otherwise each acknowledgement releases one more line while unsent
        ' lines remain.
        If LinesOK >= LinesTotal Then 'sendcompleted
            SendGrbl = False
            UpdateBuffer()
            SendCompleted() 'sendcompleted
            System.Media.SystemSounds.Beep.Play()
        ElseIf benbox AndAlso LinesSent >= LinesTotal Then 'sendcompleted
            SendGrbl = False
            UpdateBuffer()
            SendCompleted() 'sendcompleted
        ElseIf LinesSent < LinesTotal Then
            sendNextLine()
        End If
        UpdateBuffer()
        RXworking = False

    End Sub

    ' Routine to strip off comments
    Private Sub StripData()

        ' For benbox the conversion runs once: the first pass sets bbconverted, and later calls
        ' return with SendLines, PreviewLines and LinesTotal untouched until DisplayGCode clears
        ' bbconverted.
        If benbox = True And bbconverted = True Then Exit Sub
        If benbox = True Then bbconverted = True

        ' LinesTotal is zeroed before the Nothing check, so a missing FileLines leaves nothing to
        ' send.
        LinesTotal = 0

        If IsNothing(Form1.FileLines) Then
            Exit Sub
        End If

        ' Clear throws if either list is Nothing; the Catch then creates fresh lists.
        Try
            SendLines.Clear()
            PreviewLines.Clear()
        Catch ex As Exception
            SendLines = New List(Of String)
            PreviewLines = New List(Of String)
        End Try

        Dim newline As String

        If Form1.FileLines.Count > 0 Then

            newline = ""
            ' Every line is first normalised the same way: spaces are dropped, commas become
            ' decimal points, CR and LF become spaces, and the text is upper-cased and trimmed, so
            ' "g1 x10,5 y2" becomes "G1X10.5Y2".
            For Each line As String In Form1.FileLines
                newline = line
                newline = newline.Replace(" ", "")
                newline = newline.Replace(",", ".")
                newline = newline.Replace(vbCr, " ")
                newline = newline.Replace(vbLf, " ")
                newline = newline.ToUpper
                newline = newline.Trim

                ' Benbox: a bare feed line gains G01, and "M03S0" becomes "(ignore)" so the
                ' parenthesis check below drops it. "M03S200" becomes "M03L200".
                If benbox = True Then
                    If Strings.Left(newline, 1) = "F" Then
                        newline = "G01" & newline
                    End If
                    If newline = "M03S0" Then
                        newline = "(ignore)"
                    End If
                    newline = newline.Replace("M03S", "M03L")
                ElseIf LaserBotExperimentalToolStripMenuItem.Checked = True Then
                    If Strings.Left(newline, 1) = "F" Then
                        newline = "G0 " & newline
                    End If
                    If Strings.Left(newline, 1) = "X" Or Strings.Left(newline, 1) = "Y" Then
                        newline = "G1" & newline
                    End If
                    newline = newline.Replace("X", " X")
                    newline = newline.Replace("Y", " Y")
                    newline = newline.Replace("F", " F")
                    If Len(newline) > 5 Then
                        newline = newline.Replace("M03S", vbCrLf & "M03 P")
                    Else
                        newline = newline.Replace("M03S", "M03 P")
                    End If
                    newline = newline.Replace("M03", "M4")
                    newline = newline.Replace("M05", "M4 P0")
                    newline = newline.Replace("G00", "G0")
                    newline = newline.Replace("G01", "G1")
                ElseIf ConstantPowerRateToolStripMenuItem.Checked = True Then
                    newline = newline.Replace("M03", "M04")
                ElseIf LaserD12ToolStripMenuItem.Checked = True Then
                    newline = newline.Replace("M03S0", "M05")
                End If

                ' M18 lines become empty so the check below skips them.
                If newline = "M18" Then
                    newline = ""
                End If

                ' Empty lines and lines starting with "(" are neither queued nor counted, so
                ' LinesTotal always equals SendLines.Count after the loop.
                If Not String.IsNullOrEmpty(newline) Then
                    If newline.Chars(0) = "(" Then
                    Else
                        SendLines.Add(newline)
                        ' A truncated display leaves PreviewLines empty, while SendLines still holds
                        ' every line for sending.
                        If xlgcode = False Then PreviewLines.Add(newline)
                        LinesTotal += 1
                    End If
                End If
            Next
        End If

        ' For non-benbox files the message box is replaced by both counts, for example 120 file
        ' lines of which 100 were queued.
        If benbox = False Then
            MessageTB.Text = ""
            MessageTB.Text += "Total Lines: " + Form1.FileLines.Count.ToString + vbCrLf
            MessageTB.Text += "GCode Lines: " + LinesTotal.ToString + vbCrLf
        End If


        FramePositions()

    End Sub

    Private Sub DisplayGCode()
        ' Nothing is shown while the form is hidden or until Form1.LinesGenerated is True.
        ' bbconverted is cleared first so that StripData converts again for benbox.
        If Me.Visible = False Then Exit Sub
        bbconverted = False
        Dim GCodeStringBuilder As New System.Text.StringBuilder

        Dim answer As DialogResult
        Dim x As String
        Dim line As String

        If Form1.LinesGenerated Then
            Cursor.Current = Cursors.WaitCursor
            GcodeSim.Visible = True
            Me.Refresh()

            xlgcode = False
            If Form1.FileLines.Count >= 1000000 Then
                answer = MessageBox.Show("Force display of G-Code? (file is very large)", "G-Code Display", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                If answer = Windows.Forms.DialogResult.Yes Then
                    For Each x In Form1.FileLines
                        GCodeStringBuilder.AppendLine(x)
                    Next
                    GCodeTB.Text = GCodeStringBuilder.ToString

                Else
                    xlgcode = True
                    For i As Integer = 0 To 20
                        GCodeStringBuilder.AppendLine(Form1.FileLines(i))
                    Next
                    GCodeStringBuilder.AppendLine("-------------------------- truncated --------------------------")
                    GCodeTB.Text = GCodeStringBuilder.ToString
                    GcodeSim.Visible = False
                    GCodeTB.ReadOnly = True
                End If
            Else
                For Each line In Form1.FileLines
                    GCodeStringBuilder.AppendLine(line)
                Next
                GCodeTB.Text = GCodeStringBuilder.ToString
            End If
            ' StripData must run after xlgcode is decided; CalcDistance and PrintEstimateTime
            ' follow it, and GCodeChanged is reset last.
            StripData()
            CalcDistance()
            PrintEstimateTime()
            Cursor.Current = Cursors.Default
            GCodeChanged = False
        End If
    End Sub


    ''' <summary>
    ''' Double-clicking the G-code box reloads through LoadGCode, while double-clicking the message
    ''' box below clears it.
    ''' </summary>
    Private Sub GCodeTB_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles GCodeTB.MouseDoubleClick
        LoadGCode()
    End Sub


    Private Sub MessageTB_DoubleClick(sender As Object, e As EventArgs) Handles MessageTB.DoubleClick
        MessageTB.Clear()
    End Sub


    ''' <summary>
    ''' Subscribes to UI-thread and unhandled domain exceptions; both handlers close SerialPort,
    ''' disable menus and show the exception message.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        AddHandler Application.ThreadException, AddressOf Application_ThreadException
        AddHandler AppDomain.CurrentDomain.UnhandledException, AddressOf Application_UnhandledException
    End Sub


    Private Sub Application_ThreadException(ByVal sender As Object,
       ByVal e As Threading.ThreadExceptionEventArgs)

        ' The port is closed before disablemenus and the modal message box, so the serial link is
        ' already shut while the message is showing.
        SerialPort.Close()
        disablemenus()
        Dim ex As Exception = e.Exception
        MessageBox.Show(ex.Message, "Please report firmware interrupt error.")

    End Sub ' Application_ThreadException


    Private Sub Application_UnhandledException(ByVal sender As Object, ByVal e As UnhandledExceptionEventArgs)
        ' Acts only when ExceptionObject is set, and CType turns it into an Exception to show its
        ' Message.
        If e.ExceptionObject IsNot Nothing Then
            SerialPort.Close()
            Dim ex As Exception = CType(e.ExceptionObject, Exception)
            MessageBox.Show(ex.Message, "Please report application exception error.")
            disablemenus()
        End If

    End Sub ' Application_UnhandledException

    Private Sub SendGCode_Click(sender As Object, e As EventArgs) Handles SendGCode.Click
        ' With nothing loaded (LinesTotal 0) the button only clears manuallaseron. It offers to
        ' upload default settings when Ctrl alone is held: ModifierKeys must equal Keys.Control
        ' exactly, so Ctrl+Shift does not count. Otherwise SendGCodeNow starts the send.
        If LinesTotal = 0 Then
            manuallaseron = False
            If Control.ModifierKeys = Keys.Control Then
                Dim answer As DialogResult
                answer = MessageBox.Show("Upload default parameters?" + vbCrLf + vbCrLf + "Your current settings will be overwritten.", "Grbl Settings", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If answer = Windows.Forms.DialogResult.Yes Then
                    grbldefaultsettings()
                End If
            End If
        Else
            SendGCodeNow()
        End If


    End Sub

End Class
