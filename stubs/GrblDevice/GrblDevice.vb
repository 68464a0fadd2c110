' Stand-in for the Grbl 1.1f laser controller at the other end of the serial port, so that the controller
' window (Form3) can be run and tested without a machine. socat gives it a pseudo-terminal linked as
' /dev/ttyUSB0 and starts it when the port is opened (see serve). It reads the port's bytes on standard
' input and answers on standard output: the banner at start and after 0x18, a status report for "?", one
' ok or error:N per line, the $$ settings, $H $X $C $SLP, the override bytes 0x90-0x9D, and the positions
' that G0/G1 (G2/G3 go straight to their end), G90/G91, G53, G92, G92.1 and G10 L20 give.
' Arguments: [log file] [milliseconds per move]. The log gets each line received with the bytes then not
' yet acknowledged (lines and terminators), and each real-time byte other than "?" as 0xNN.
Imports System.Globalization
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Threading

Module GrblDevice

    ReadOnly gate As New Object
    ReadOnly queue As New Queue(Of String) ' lines received and not yet acknowledged, oldest first
    ReadOnly stdout As Stream = Console.OpenStandardOutput
    ReadOnly inv As CultureInfo = CultureInfo.InvariantCulture
    Dim log As StreamWriter
    Dim moveMs, epoch, unacked As Integer
    Dim state As String = "Idle"
    Dim mpos(2), g54(2), g92(2) As Double
    Dim relative As Boolean, motion As Integer
    Dim feed, power As Double, laserOn As Boolean
    Dim feedOv As Integer = 100, rapidOv As Integer = 100, spindleOv As Integer = 100
    ReadOnly settings As New SortedDictionary(Of Integer, String)

    Sub Main(ByVal args As String())
        If args.Length > 0 Then log = New StreamWriter(args(0), True) With {.AutoFlush = True}
        If args.Length > 1 Then moveMs = CInt(args(1))
        Defaults()
        Dim worker As New Thread(AddressOf Work) With {.IsBackground = True}
        worker.Start()
        SyncLock gate
            Send(vbCrLf & "Grbl 1.1f ['$' for help]")
        End SyncLock
        Dim stdin = Console.OpenStandardInput, buf(255) As Byte, line As New Text.StringBuilder, lastCR As Boolean
        Do
            Dim n = stdin.Read(buf, 0, buf.Length)
            If n <= 0 Then Exit Do ' the port was closed
            For i = 0 To n - 1
                Dim b = buf(i)
                SyncLock gate
                    If b = Asc("?") Then
                        Send(Status)
                    ElseIf b = &H18 Then
                        Reset()
                        line.Clear()
                    ElseIf b >= &H90 AndAlso b <= &H9D Then
                        Override(b)
                    ElseIf b = 13 OrElse b = 10 Then
                        If Not (b = 10 AndAlso lastCR) Then ' a CRLF ends one line
                            queue.Enqueue(line.ToString)
                            unacked += line.Length + 1
                            Note(line.ToString & vbTab & unacked)
                            line.Clear()
                            Monitor.PulseAll(gate)
                        End If
                    ElseIf b < 128 Then
                        line.Append(ChrW(b))
                    End If
                    lastCR = (b = 13)
                End SyncLock
            Next
        Loop
    End Sub

    ' Grbl's default settings, at start and after $RST=$ or $RST=*.
    Sub Defaults()
        For Each s In "0=10 1=25 2=0 3=0 4=0 5=0 6=0 10=3 11=0.020 12=0.020 13=0 20=0 21=0 22=0 23=0 24=100.000 25=1000.000 26=250 27=1.000 30=255 31=0 32=1 100=80.000 101=80.000 102=80.000 110=5000.000 111=5000.000 112=5000.000 120=800.000 121=800.000 122=5000.000 130=400.000 131=300.000 132=200.000".Split(" "c)
            settings(CInt(s.Split("="c)(0))) = s.Split("="c)(1)
        Next
    End Sub

    ' Writes whole lines to the port; called with gate held.
    Sub Send(ByVal s As String)
        Dim bytes = Text.Encoding.ASCII.GetBytes(s & vbCrLf)
        stdout.Write(bytes, 0, bytes.Length)
        stdout.Flush()
    End Sub

    Sub Note(ByVal s As String)
        If log IsNot Nothing Then log.WriteLine(s)
    End Sub

    Function Status() As String
        Dim f = Function(v As Double()) String.Join(",", v.Select(Function(x) x.ToString("0.000", inv)))
        Dim wco = {g54(0) + g92(0), g54(1) + g92(1), g54(2) + g92(2)}
        Return "<" & state & "|MPos:" & f(mpos) & "|FS:" & feed.ToString("0", inv) & "," & If(laserOn, power, 0).ToString("0", inv) &
            "|WCO:" & f(wco) & "|Ov:" & feedOv & "," & rapidOv & "," & spindleOv & ">"
    End Function

    ' 0x18: drops the lines not yet handled and restarts; a move stopped or a sleep ended leaves it in alarm.
    Sub Reset()
        Note("0x18")
        If state = "Run" OrElse state = "Home" OrElse state = "Sleep" OrElse queue.Count > 0 Then state = "Alarm" Else If state <> "Alarm" Then state = "Idle"
        queue.Clear()
        unacked = 0
        epoch += 1
        relative = False
        laserOn = False
        Monitor.PulseAll(gate)
        Send(vbCrLf & "Grbl 1.1f ['$' for help]")
    End Sub

    Sub Override(ByVal b As Byte)
        Note("0x" & b.ToString("X2"))
        Select Case b
            Case &H90 : feedOv = 100
            Case &H91 : feedOv = Math.Min(200, feedOv + 10)
            Case &H92 : feedOv = Math.Max(10, feedOv - 10)
            Case &H93 : feedOv = Math.Min(200, feedOv + 1)
            Case &H94 : feedOv = Math.Max(10, feedOv - 1)
            Case &H95 : rapidOv = 100
            Case &H96 : rapidOv = 50
            Case &H97 : rapidOv = 25
            Case &H99 : spindleOv = 100
            Case &H9A : spindleOv = Math.Min(200, spindleOv + 10)
            Case &H9B : spindleOv = Math.Max(10, spindleOv - 10)
            Case &H9C : spindleOv = Math.Min(200, spindleOv + 1)
            Case &H9D : spindleOv = Math.Max(10, spindleOv - 1)
        End Select
    End Sub

    ' Handles the received lines in order and acknowledges each, unless a reset came meanwhile.
    Sub Work()
        SyncLock gate
            Do
                Do While queue.Count = 0
                    Monitor.Wait(gate)
                Loop
                Dim line = queue.Peek, e = epoch
                Dim reply = Execute(line, e)
                If epoch = e Then
                    queue.Dequeue()
                    unacked -= line.Length + 1
                    Send(reply)
                End If
            Loop
        End SyncLock
    End Sub

    ' Waits with gate released; False when a reset came meanwhile.
    Function Pause(ByVal ms As Integer, ByVal e As Integer) As Boolean
        Dim until = DateTime.Now.AddMilliseconds(ms)
        Do While epoch = e
            Dim left = (until - DateTime.Now).TotalMilliseconds
            If left <= 0 Then Return True
            Monitor.Wait(gate, CInt(Math.Ceiling(left)))
        Loop
        Return False
    End Function

    Function Execute(ByVal raw As String, ByVal e As Integer) As String
        Dim l = Regex.Replace(raw, "\(.*?\)|;.*$|\s", "").ToUpperInvariant
        If l = "" Then Return "ok"
        If l.StartsWith("$") Then Return Command(l, e)
        If state = "Alarm" OrElse state = "Sleep" Then Return "error:9"
        If Not Regex.IsMatch(l, "^([A-Z][-+]?[0-9.]+)+$") Then Return If(Regex.IsMatch(l, "^([A-Z][^A-Z]*)+$"), "error:2", "error:1")
        Dim axes(2) As Double?, p As Double, lw As Double = -1, g10, g92set, g53, dwell As Boolean
        For Each m As Match In Regex.Matches(l, "([A-Z])([-+]?[0-9.]+)")
            Dim v As Double
            If Not Double.TryParse(m.Groups(2).Value, NumberStyles.Float, inv, v) Then Return "error:2"
            Select Case m.Groups(1).Value
                Case "G"
                    Select Case v
                        Case 0, 1, 2, 3 : motion = CInt(v)
                        Case 4 : dwell = True
                        Case 10 : g10 = True
                        Case 53 : g53 = True
                        Case 90 : relative = False
                        Case 91 : relative = True
                        Case 92 : g92set = True
                        Case 92.1 : g92 = New Double(2) {}
                        Case 17, 20, 21, 40, 49, 54, 61, 80, 93, 94
                        Case Else : Return "error:20"
                    End Select
                Case "M"
                    Select Case v
                        Case 3, 4 : laserOn = True
                        Case 5, 2, 30 : laserOn = False
                        Case 7, 8, 9
                        Case Else : Return "error:20"
                    End Select
                Case "X" : axes(0) = v
                Case "Y" : axes(1) = v
                Case "Z" : axes(2) = v
                Case "F" : feed = v
                Case "S" : power = v
                Case "P" : p = v
                Case "L" : lw = v
                Case "I", "J", "K", "R", "N", "T"
                Case Else : Return "error:20"
            End Select
        Next
        Dim target = CType(mpos.Clone, Double())
        For a = 0 To 2
            If axes(a).HasValue Then
                If g10 Then
                    If lw = 20 Then g54(a) = mpos(a) - g92(a) - axes(a).Value Else g54(a) = axes(a).Value
                ElseIf g92set Then
                    g92(a) = mpos(a) - g54(a) - axes(a).Value
                ElseIf g53 Then
                    target(a) = axes(a).Value
                ElseIf relative Then
                    target(a) = mpos(a) + axes(a).Value
                Else
                    target(a) = axes(a).Value + g54(a) + g92(a)
                End If
            End If
        Next
        If dwell AndAlso state <> "Check" AndAlso Not Pause(CInt(p * 1000), e) Then Return Nothing
        If g10 OrElse g92set OrElse state = "Check" OrElse Not (axes(0).HasValue OrElse axes(1).HasValue OrElse axes(2).HasValue) Then Return "ok"
        state = "Run"
        If Not Pause(moveMs, e) Then Return Nothing
        mpos = target
        state = "Idle"
        Return "ok"
    End Function

    Function Command(ByVal l As String, ByVal e As Integer) As String
        Select Case l
            Case "$$"
                Return String.Join(vbCrLf, settings.Select(Function(kv) "$" & kv.Key & "=" & kv.Value)) & vbCrLf & "ok"
            Case "$H"
                If Val(settings(22)) = 0 Then Return "error:5"
                state = "Home"
                If Not Pause(Math.Max(400, moveMs), e) Then Return Nothing
                mpos = New Double(2) {}
                state = "Idle"
                Return "ok"
            Case "$X"
                If state <> "Alarm" Then Return "ok"
                state = "Idle"
                Return "[MSG:Caution: Unlocked]" & vbCrLf & "ok"
            Case "$C"
                state = If(state = "Check", "Idle", "Check")
                Return If(state = "Check", "[MSG:Enabled]", "[MSG:Disabled]") & vbCrLf & "ok"
            Case "$SLP"
                state = "Sleep"
                Return "ok"
            Case "$RST=$", "$RST=#", "$RST=*"
                If l <> "$RST=$" Then g54 = New Double(2) {} : g92 = New Double(2) {}
                If l <> "$RST=#" Then Defaults()
                Return "ok"
        End Select
        Dim m = Regex.Match(l, "^\$(\d+)=(.*)$")
        If Not m.Success OrElse Not settings.ContainsKey(CInt(m.Groups(1).Value)) Then Return "error:3"
        Dim v As Double
        If Not Double.TryParse(m.Groups(2).Value, NumberStyles.Float, inv, v) Then Return "error:2"
        settings(CInt(m.Groups(1).Value)) = m.Groups(2).Value
        Return "ok"
    End Function

End Module
