' Rewrites the G-code lines in FileLines so that laser power sets the feed rate, pulls numbers and
' words out of those lines, and handles menu commands that mostly copy check states into
' My.Settings. The two post-process passes each run once per list, guarded by VelocityModeApplied
' and RapidBlankApplied, and both read the power after each S through getvalue. Other handlers
' rescale DXF segments, shift sketch shapes by margins read from Form5, run an external converter
' that turns a PDF into a DXF before importing it, and trace AdjustedImage with Potrace into
' polygon strings for GenerateTraceGCode. Origin and option handlers clear LinesGenerated, and
' several groups of menu items behave as a single choice by unchecking their siblings.
Imports System.Management
Imports System.IO
Imports System.IO.Ports
Imports FTChipIDNet
Imports CsPotrace

Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Replaces the S word of each line from the first G01 onward with a fixed power and a feed
    ''' that falls as the read power rises. It runs at most once until VelocityModeApplied is
    ''' cleared. A second pass would read LaserMax back as the power and set every such feed to
    ''' FeedRate.
    ''' </summary>
    Private Sub VelocityModePP()
        'post process code for setting feed rate as linear function of laser power on G01 commands
        If IsNothing(FileLines) = True Then Exit Sub
        If VelocityModeApplied = False And FileLines.Count > 0 Then
            Dim scommand As String
            Dim spos As Integer
            Dim slaserpwr As Integer
            Dim g01Seen As Boolean
            Dim feedrateW As Integer
            Dim sline As String = ""
            spos = 0
            scommand = ""
            feedrateW = 0
            For i As Integer = 0 To FileLines.Count - 1
                sline = FileLines(i)
                ' g01Seen is never reset. Once any line starting with G01 is seen, every later
                ' line containing an S is rewritten, whatever its command.
                If Strings.Left(sline, 3) = "G01" Then g01Seen = True
                If g01Seen = True Then
                    ' IndexOf finds the first capital S anywhere in the line. Left(sline, spos)
                    ' keeps only the text before it, so whatever followed the S value, such as an
                    ' existing F word, is dropped and replaced by scommand.
                    spos = sline.IndexOf("S")
                    If spos > -1 Then
                        slaserpwr = CInt(getvalue(sline, spos + 1))
                        ' Powers below 3 count as blank moves: the power becomes LaserMin and the
                        ' feed becomes FeedRate2.
                        If slaserpwr < 3 Then
                            scommand = "S" & LaserMin.ToString & " F" & FeedRate2.ToString
                        Else
                            ' Maps power to feed on a straight line: power 0 gives FeedRate2 and
                            ' power LaserMax gives FeedRate. With FeedRate2 3000, FeedRate 1000,
                            ' LaserMax 255 and power 127, the result is 3000 - (127/255)*2000 =
                            ' 2003.9, which CInt rounds to 2004. The power written in this branch
                            ' is LaserMax.
                            feedrateW = CInt(FeedRate2 - (slaserpwr / LaserMax) * (FeedRate2 - FeedRate))
                            scommand = "S" & LaserMax.ToString & " F" & feedrateW.ToString
                        End If
                        sline = Strings.Left(sline, spos) & scommand
                        FileLines.Item(i) = sline
                    End If
                End If
            Next
            ' Set after the loop whether or not any line changed, so a pass that found no G01 or
            ' no S still counts as applied.
            VelocityModeApplied = True

        End If
    End Sub
    ''' <summary>
    ''' Uses the same scan as VelocityModePP, but keeps the read power and chooses between two
    ''' feeds: FeedRate2 for powers below 3 and FeedRate otherwise. For example, "G01 X5 S200 F900"
    ''' becomes "G01 X5 S200 F" followed by FeedRate, because the text after the S is replaced.
    ''' </summary>
    Private Sub RapidBlankPP()
        ' post process code for setting feed rate by laser power on G01 commands
        If IsNothing(FileLines) = True Then Exit Sub
        If RapidBlankApplied = False And FileLines.Count > 0 Then
            Dim scommand As String
            Dim spos As Integer
            Dim slaserpwr As Integer
            Dim g01Seen As Boolean
            Dim sline As String = ""
            spos = 0
            scommand = ""
            For i As Integer = 0 To FileLines.Count - 1
                sline = FileLines(i)
                If Strings.Left(sline, 3) = "G01" Then g01Seen = True
                If g01Seen = True Then
                    spos = sline.IndexOf("S")
                    If spos > -1 Then
                        ' getvalue returns a Single and CInt rounds it, so a power written as 2.6
                        ' becomes 3 and takes the FeedRate branch.
                        slaserpwr = CInt(getvalue(sline, spos + 1))
                        If slaserpwr < 3 Then
                            scommand = "S" & slaserpwr.ToString & " F" & FeedRate2.ToString
                        Else
                            scommand = "S" & slaserpwr.ToString & " F" & FeedRate.ToString
                        End If
                        sline = Strings.Left(sline, spos) & scommand
                        FileLines.Item(i) = sline
                    End If
                End If
            Next
            ' Marks the list as processed, so later calls leave it alone until RapidBlankApplied is
            ' cleared.
            RapidBlankApplied = True
        End If
    End Sub
    ''' <summary>
    ''' Reads the number that starts at 0-based index startpos. It counts the run of digits, dots
    ''' and minus signs from there and passes that substring to Val. GetChar is 1-based, so
    ''' GetChar(stmp, i + 1) tests the same character as IsDigit(stmp, i). For "G01 X10 S255 F1000"
    ''' with startpos 9, the run is "255", the space ends it, and Mid(stmp, 10, 3) gives 255.
    ''' </summary>
    Private Function getvalue(stmp As String, startpos As Integer) As Single
        Dim GoodChars As Integer = 0
        getvalue = 0
        For i = startpos To Len(stmp) - 1
            If Char.IsDigit(stmp, i) Or GetChar(stmp, i + 1) = "." Or GetChar(stmp, i + 1) = "-" Then
                GoodChars = GoodChars + 1
            Else
                ' Reached at the first character outside the run, so a number followed by more
                ' text is returned here.
                getvalue = CSng(Val(Mid(stmp, startpos + 1, GoodChars)))
                Exit Function
            End If
        Next
        ' Handles a run that reaches the end of the string, as in a line ending "S255". When
        ' startpos is already past the end, the loop does not run and the initial 0 is returned.
        If GoodChars > 0 Then
            getvalue = CSng(Val(Mid(stmp, startpos + 1, GoodChars)))
            Exit Function
        End If
        Return getvalue

    End Function
    ''' <summary>
    ''' Uses the same scan as getvalue, but collects a run of letters and underscores starting at
    ''' startpos and returns it as text. For "ABC_D1" from startpos 0 it returns "ABC_D", stopping
    ''' at the digit.
    ''' </summary>
    Private Function getstring(stmp As String, startpos As Integer) As String
        Dim GoodChars As Integer = 0
        getstring = ""
        For i = startpos To Len(stmp) - 1
            If Char.IsLetter(stmp, i) = True Or Mid(stmp, i + 1, 1) = "_" Then
                GoodChars = GoodChars + 1
            Else
                getstring = Mid(stmp, startpos + 1, GoodChars)
                Exit Function
            End If
        Next
        If GoodChars > 0 Then
            getstring = Trim(Mid(stmp, startpos + 1, GoodChars))
            Exit Function
        End If
        Return getstring
    End Function

    ''' <summary>
    ''' Copies the check state into the velocitymode setting and clears LinesGenerated, the same
    ''' pattern the origin handlers below follow.
    ''' </summary>
    Private Sub VelocityModeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VelocityModeToolStripMenuItem.Click
        If VelocityModeToolStripMenuItem.Checked = True Then
            My.Settings.velocitymode = True
        Else
            My.Settings.velocitymode = False
        End If
        LinesGenerated = False
    End Sub
    ''' <summary>
    ''' Turning forced conversion on also checks OverrideDXFUnitsToolStripMenuItem. Turning it off
    ''' leaves that item as it is.
    ''' </summary>
    Private Sub ForceConversionToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ForceConversionToolStripMenuItem.Click
        If ForceConversionToolStripMenuItem.Checked = True Then OverrideDXFUnitsToolStripMenuItem.Checked = True
        If ForceConversionToolStripMenuItem.Checked = True Then
            My.Settings.dxfoverrideforced = True
        Else
            My.Settings.dxfoverrideforced = False
        End If
    End Sub
    ''' <summary>
    ''' Checking the item calls GetFTID and then reads chipID, and a value of "0" reverts the check.
    ''' Any other value is shown and copied to the clipboard, and donglemode is saved before the
    ''' application exits, so the setting persists into the next start. End then stops the process
    ''' at once.
    ''' </summary>
    Private Sub SecurityDongleToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SecurityDongleToolStripMenuItem.Click
        If SecurityDongleToolStripMenuItem.Checked = True Then
            GetFTID()
            If chipID = "0" Then
                SecurityDongleToolStripMenuItem.Checked = False
            Else
                MessageBox.Show(chipID.ToString, "Security Dongle ID", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Clipboard.SetText(chipID.ToString)
                My.Settings.donglemode = True
                My.Settings.Save()
                Application.Exit()
                End
            End If

        Else
            My.Settings.donglemode = False
        End If
    End Sub
    ''' <summary>
    ''' When no converter path is set, the handler only runs the setup dialog and returns, so the
    ''' user must choose the command again to convert. Otherwise the chosen PDF is passed to the
    ''' converter, and on exit code 0 the same-named DXF beside it is imported through ImportDXF.
    ''' </summary>
    Private Sub ConvertPDFToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConvertPDFToolStripMenuItem.Click
        If convertpdfpath = "" Then
            MessageBox.Show("You must have @Vectorsmith's Convert2DxfCmd utility installed," & vbCrLf _
                            & "select the executable file to complete the setup.", "Setup PDF Conversion", MessageBoxButtons.OK, MessageBoxIcon.Information)
            convertpdfpathsetup()
            Exit Sub
        End If
        OpenFileDialog1.Filter = "Adobe PDF File|*.pdf"
        OpenFileDialog1.FileName = ""
        Dim result As DialogResult = OpenFileDialog1.ShowDialog()
        If result = DialogResult.OK And OpenFileDialog1.FileName <> "" Then
            pdffile = OpenFileDialog1.FileName
            Try
                Using p = New Process
                    Dim pStart As ProcessStartInfo = New ProcessStartInfo
                    pStart.FileName = convertpdfpath
                    ' The path is wrapped in quotes so a file name containing spaces reaches the
                    ' converter as one argument.
                    pStart.Arguments = """" & pdffile & """"
                    pStart.UseShellExecute = False
                    p.StartInfo = pStart
                    p.Start()
                    ' Waits at most three minutes. If the converter is still running then, it is stopped,
                    ' reading ExitCode throws and the catch block reports the failure.
                    If Not p.WaitForExit(180000) Then p.Kill()

                    Dim exitCode As Integer = p.ExitCode
                    If exitCode <> 0 Then
                        MessageBox.Show("Error during conversion.", "Conversion Failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If
                End Using
            Catch ex As Exception
                ' Failures from Start, such as a converter path that no longer exists, also land
                ' here.
                MessageBox.Show("Exception error during conversion.", "Conversion Failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End Try
            ' The DXF path is derived from the PDF path, not returned by the process: plan.pdf
            ' becomes plan.dxf in the same folder.
            VectorFileName = IO.Path.ChangeExtension(pdffile, ".dxf")
            ImportDXF()
        End If
    End Sub
    ''' <summary>
    ''' Accepts the chosen executable only if its file name equals the name preset in the dialog.
    ''' Any other file is ignored without a message. An accepted path is stored both in
    ''' convertpdfpath and in My.Settings.
    ''' </summary>
    Private Sub convertpdfpathsetup()
        OpenFileDialog1.Filter = "Executable files|*.exe"
        OpenFileDialog1.FileName = "Convert2DxfCmd.exe"
        Dim result As DialogResult = OpenFileDialog1.ShowDialog()
        If result = DialogResult.OK Then
            If IO.Path.GetFileName(OpenFileDialog1.FileName) = "Convert2DxfCmd.exe" Then
                Try
                    convertpdfpath = OpenFileDialog1.FileName
                    My.Settings.convertpdfpath = convertpdfpath
                Catch ex As Exception
                    MessageBox.Show("Invalid Path", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
        End If
    End Sub
    Private Sub YouTubeChannelToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles YouTubeChannelToolStripMenuItem.Click
        Dim uri = "https://video.example/channel"
        ' Mono on Linux opens no URL itself; the desktop's xdg-open does.
        If Type.GetType("Mono.Runtime") IsNot Nothing Then Process.Start("xdg-open", uri) Else Process.Start(uri)
    End Sub

    ''' <summary>
    ''' Picks the first checked language item in a fixed order, French through Swedish, and falls
    ''' back to "en". With Automatic checked, the override setting is cleared. Otherwise the picked
    ''' code is stored, so unchecking Automatic while German is checked stores "de".
    ''' </summary>
    Private Sub AutomaticToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AutomaticToolStripMenuItem.Click
        Dim culturestring As String
        If FrenchToolStripMenuItem.Checked = True Then
            culturestring = "fr"
        ElseIf GermanToolStripMenuItem.Checked = True Then
            culturestring = "de"
        ElseIf SpanishToolStripMenuItem.Checked = True Then
            culturestring = "es"
        ElseIf PortugueseToolStripMenuItem.Checked = True Then
            culturestring = "pt"
        ElseIf ItalianToolStripMenuItem.Checked = True Then
            culturestring = "it"
        ElseIf NorwegianToolStripMenuItem.Checked = True Then
            culturestring = "no"
        ElseIf DutchToolStripMenuItem.Checked = True Then
            culturestring = "nl"
        ElseIf SwedishToolStripMenuItem.Checked = True Then
            culturestring = "sv"
        Else
            culturestring = "en"
        End If
        If AutomaticToolStripMenuItem.Checked = True Then
            My.Settings.langoverride = ""
        Else
            My.Settings.langoverride = culturestring
        End If
    End Sub
    ''' <summary>
    ''' Each DXFPoints entry is a comma list "x1,y1,x2,y2,c". The four coordinates are scaled by
    ''' dxfscalex and dxfscaley and rounded to four decimals, with midpoints rounded away from zero.
    ''' The fifth field and any later ones are written back unchanged. For x1 12.34567 and dxfscalex
    ''' 2, the stored value is 24.6913. The extents are scaled the same way, then drawDXF and
    ''' DXF2GCode are called in that order.
    ''' </summary>
    Public Sub DXFResize()
        Dim sstr() As String
        Dim x1, y1, x2, y2 As Single
        Dim c As Integer
        For i As Integer = 0 To DXFPoints.Count - 1
            sstr = DXFPoints(i).Split(","c)
            x1 = CSng(sstr(0))
            y1 = CSng(sstr(1))
            x2 = CSng(sstr(2))
            y2 = CSng(sstr(3))
            c = CInt(sstr(4))
            sstr(0) = CStr(Decimal.Round(CDec(x1 * dxfscalex), 4, MidpointRounding.AwayFromZero))
            sstr(1) = CStr(Decimal.Round(CDec(y1 * dxfscaley), 4, MidpointRounding.AwayFromZero))
            sstr(2) = CStr(Decimal.Round(CDec(x2 * dxfscalex), 4, MidpointRounding.AwayFromZero))
            sstr(3) = CStr(Decimal.Round(CDec(y2 * dxfscaley), 4, MidpointRounding.AwayFromZero))
            DXFPoints(i) = String.Join(",", sstr)
        Next
        maxx = maxx * dxfscalex
        maxy = maxy * dxfscaley
        minx = minx * dxfscalex
        miny = miny * dxfscaley
        drawDXF()
        DXF2GCode()
    End Sub

    ''' <summary>
    ''' Does nothing while matchdxf2sketch is set. Otherwise it disables this form and shows Form5
    ''' modally with form5mode 2. ResizeSketch below resets form5mode to 0 and reads Form5's text
    ''' boxes.
    ''' </summary>
    Private Sub ToolStripButton31_Click(sender As Object, e As EventArgs) Handles ToolStripButton31.Click
        If matchdxf2sketch = True Then Exit Sub
        Me.Refresh()
        Me.Enabled = False
        form5mode = 2
        Form5.ShowDialog(Me)
    End Sub
    ''' <summary>
    ''' Grows the sketch by four margins from Form5: TextBox3 and TextBox4 add to sketchW, and
    ''' TextBox1 and TextBox2 add to sketchH. Shapes are shifted only by the TextBox3 and TextBox1
    ''' values. With margins 5, 5, 2 and 2, the sketch becomes 10 wider and 4 taller, and each
    ''' shifted shape moves by (5, 2). Val gives 0 for text that is not a number.
    ''' </summary>
    Private Sub ResizeSketch()
        Dim i As Integer
        Dim sstrar() As String
        Dim sx1, sx2, sy1, sy2 As Single
        form5mode = 0
        sx1 = CSng(Val(Form5.TextBox3.Text))
        sx2 = CSng(Val(Form5.TextBox4.Text))
        sy1 = CSng(Val(Form5.TextBox1.Text))
        sy2 = CSng(Val(Form5.TextBox2.Text))
        ' Only the sum is tested, so margins that cancel, such as 5 and -5, also leave the sketch
        ' untouched.
        If sx1 + sx2 + sy1 + sy2 = 0 Then Exit Sub
        sketchW += sx1 + sx2
        sketchH += sy1 + sy2
        If gObjects >= 1 Then
            For i = 1 To gObjects
                ' gShapeDef is walked from index 1 to gObjects. Each entry is a "/,"-separated
                ' list whose first field is the shape kind. For "L", fields 1 to 4 are shifted as
                ' x, y, x, y, while "Q" and unlisted kinds shift only fields 1 and 2.
                sstrar = Split(gShapeDef(i), "/,", , CompareMethod.Binary)
                If sstrar(0) = "L" Then
                    sstrar(1) = CStr(Val(sstrar(1)) + sx1)
                    sstrar(2) = CStr(Val(sstrar(2)) + sy1)
                    sstrar(3) = CStr(Val(sstrar(3)) + sx1)
                    sstrar(4) = CStr(Val(sstrar(4)) + sy1)
                    gTemp = String.Join("/,", sstrar)
                    gShapeDef(i) = gTemp
                ElseIf sstrar(0) = "Q" Then
                    sstrar(1) = CStr(Val(sstrar(1)) + sx1)
                    sstrar(2) = CStr(Val(sstrar(2)) + sy1)
                    gTemp = String.Join("/,", sstrar)
                    gShapeDef(i) = gTemp
                ElseIf sstrar(0) = "A" Then
                    ' "A" entries are not shifted. Instead, their atPolyGenerated flag is cleared
                    ' before ResetSketchPoly runs.
                    atPolyGenerated(i) = False
                Else
                    sstrar(1) = CStr(Val(sstrar(1)) + sx1)
                    sstrar(2) = CStr(Val(sstrar(2)) + sy1)
                    gTemp = String.Join("/,", sstrar)
                    gShapeDef(i) = gTemp
                End If
            Next
        End If
        ' SketchLoading is set and ResetSketchPoly runs while the "A" flags are still False. Only
        ' afterwards are the flags from index 0 to gObjects set to True and gRedraw called.
        SketchLoading = True
        ResetSketchPoly()
        For i = 0 To gObjects
            atPolyGenerated(i) = True
        Next
        gRedraw()
    End Sub

    ''' <summary>
    ''' Checking Absolute also selects center origin, saves centerorigin and unchecks the corner
    ''' start item. Unchecking it changes only centerabs.
    ''' </summary>
    Private Sub AbsoluteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AbsoluteToolStripMenuItem.Click
        If AbsoluteToolStripMenuItem.Checked = True Then
            My.Settings.centerabs = True
        Else
            My.Settings.centerabs = False
        End If
        If AbsoluteToolStripMenuItem.Checked = True Then
            CenterOriginToolStripMenuItem.Checked = True
            My.Settings.centerorigin = True
            CornerStartPointToolStripMenuItem.Checked = False
        End If
        LinesGenerated = False
    End Sub

    ''' <summary>
    ''' Traces a clone of AdjustedImage, leaving the image itself unchanged, and turns each Potrace
    ''' path into one string in PolygonS for drawTrace and GenerateTraceGCode. Earlier paths and
    ''' manual trace mode are cleared first, so an image that yields no path leaves ListOfPaths
    ''' empty and returns without drawing.
    ''' </summary>
    Private Sub AutoTraceToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AutoTraceToolStripMenuItem.Click
        Dim TempBitmap As Bitmap
        Dim pathStart As PointF
        Dim PSS As String
        If AdjustedImage Is Nothing = True Then Exit Sub
        TraceMode = False
        TraceImageToolStripMenuItem.Checked = False
        Potrace.Clear()
        ListOfPaths.Clear()
        TempBitmap = CType(AdjustedImage.Clone(), Bitmap)
        ' A 32-bit ARGB clone is replaced by a 24-bit copy from ConvertTo24bpp and then disposed,
        ' so only one bitmap remains to pass to Potrace_Trace.
        If TempBitmap.PixelFormat = Imaging.PixelFormat.Format32bppArgb Then
            Dim argbBitmap As Bitmap = TempBitmap
            TempBitmap = ConvertTo24bpp(argbBitmap)
            argbBitmap.Dispose()
        End If
        Potrace.turnpolicy = TurnPolicy.Black
        Potrace.curveoptimizing = False
        Potrace.opttolerance = 0.1
        ' With alphamax 0, Potrace treats every vertex as a corner, so paths come out as straight
        ' segments. This matches the loop below, which records only Line curves.
        Potrace.alphamax = 0
        Potrace.Potrace_Trace(TempBitmap, ListOfPaths)
        TempBitmap.Dispose()
        If ListOfPaths.Count < 1 Then Exit Sub
        PolygonS = New List(Of String)
        pathStart = New PointF
        For c = 0 To ListOfPaths.Count - 1
            Dim p As List(Of CsPotrace.Curve) = ListOfPaths.Item(c)
            PSS = ""
            For j = 0 To p.Count - 1
                Dim cc1 As CsPotrace.Curve = p.Item(j)

                If j = 0 Then pathStart = New PointF(CSng(cc1.A.x), CSng(cc1.A.y))
                If cc1.Kind = CurveKind.Line Then
                    ' Each line segment adds both endpoints, rounded to whole units, as "x,y;"
                    ' pairs. The path's first point is appended after the last segment to close
                    ' it. A path with segments (0,0)-(10,0) and (10,0)-(10,5) gives
                    ' "0,0;10,0;10,0;10,5;0,0;".
                    PSS &= cc1.A.x.ToString("0") & "," & cc1.A.y.ToString("0") & ";" & cc1.B.x.ToString("0") & "," & cc1.B.y.ToString("0") & ";"
                End If
                If j = p.Count - 1 Then
                    PSS &= pathStart.X.ToString("0") & "," & pathStart.Y.ToString("0") & ";"
                End If

            Next
            PolygonS.Add(PSS)
        Next

        If PolygonS.Count > 0 Then
            drawTrace()
            PBOriginal.Image = TracedImage
            PBOriginal.BackgroundImage = Nothing
            GenerateTraceGCode()
        End If
    End Sub

    Private Sub ImportGBRToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImportGBRToolStripMenuItem.Click
        ImportGBR()
    End Sub
    ''' <summary>
    ''' Items 3 to 9 act as one choice. Checking one unchecks the other six and stores its position
    ''' in gbrzeros, from 0 for item 3 up to 6 for item 9. Unchecking the current item leaves none
    ''' checked and gbrzeros unchanged.
    ''' </summary>
    Private Sub ToolStripMenuItem3_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem3.Click
        If ToolStripMenuItem3.Checked = True Then
            ToolStripMenuItem4.Checked = False
            ToolStripMenuItem5.Checked = False
            ToolStripMenuItem6.Checked = False
            ToolStripMenuItem7.Checked = False
            ToolStripMenuItem8.Checked = False
            ToolStripMenuItem9.Checked = False
        End If
        If ToolStripMenuItem3.Checked = True Then My.Settings.gbrzeros = 0
    End Sub
    Private Sub ToolStripMenuItem4_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem4.Click
        If ToolStripMenuItem4.Checked = True Then
            ToolStripMenuItem3.Checked = False
            ToolStripMenuItem5.Checked = False
            ToolStripMenuItem6.Checked = False
            ToolStripMenuItem7.Checked = False
            ToolStripMenuItem8.Checked = False
            ToolStripMenuItem9.Checked = False
        End If
        If ToolStripMenuItem4.Checked = True Then My.Settings.gbrzeros = 1
    End Sub
    Private Sub ToolStripMenuItem5_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem5.Click
        If ToolStripMenuItem5.Checked = True Then
            ToolStripMenuItem3.Checked = False
            ToolStripMenuItem4.Checked = False
            ToolStripMenuItem6.Checked = False
            ToolStripMenuItem7.Checked = False
            ToolStripMenuItem8.Checked = False
            ToolStripMenuItem9.Checked = False
        End If
        If ToolStripMenuItem5.Checked = True Then My.Settings.gbrzeros = 2
    End Sub
    Private Sub ToolStripMenuItem6_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem6.Click
        If ToolStripMenuItem6.Checked = True Then
            ToolStripMenuItem3.Checked = False
            ToolStripMenuItem4.Checked = False
            ToolStripMenuItem5.Checked = False
            ToolStripMenuItem7.Checked = False
            ToolStripMenuItem8.Checked = False
            ToolStripMenuItem9.Checked = False
        End If
        If ToolStripMenuItem6.Checked = True Then My.Settings.gbrzeros = 3
    End Sub
    Private Sub ToolStripMenuItem7_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem7.Click
        If ToolStripMenuItem7.Checked = True Then
            ToolStripMenuItem3.Checked = False
            ToolStripMenuItem4.Checked = False
            ToolStripMenuItem5.Checked = False
            ToolStripMenuItem6.Checked = False
            ToolStripMenuItem8.Checked = False
            ToolStripMenuItem9.Checked = False
        End If
        If ToolStripMenuItem7.Checked = True Then My.Settings.gbrzeros = 4
    End Sub
    Private Sub ToolStripMenuItem8_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem8.Click
        If ToolStripMenuItem8.Checked = True Then
            ToolStripMenuItem3.Checked = False
            ToolStripMenuItem4.Checked = False
            ToolStripMenuItem5.Checked = False
            ToolStripMenuItem6.Checked = False
            ToolStripMenuItem7.Checked = False
            ToolStripMenuItem9.Checked = False
        End If
        If ToolStripMenuItem8.Checked = True Then My.Settings.gbrzeros = 5
    End Sub
    Private Sub ToolStripMenuItem9_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem9.Click
        If ToolStripMenuItem9.Checked = True Then
            ToolStripMenuItem3.Checked = False
            ToolStripMenuItem4.Checked = False
            ToolStripMenuItem5.Checked = False
            ToolStripMenuItem6.Checked = False
            ToolStripMenuItem7.Checked = False
            ToolStripMenuItem8.Checked = False
        End If
        If ToolStripMenuItem9.Checked = True Then My.Settings.gbrzeros = 6
    End Sub
    ''' <summary>
    ''' This handler and the next three only copy their item's check state into a gbr setting, and
    ''' none of them clears LinesGenerated.
    ''' </summary>
    Private Sub GBRMetricUnitsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GBRMetricUnitsToolStripMenuItem.Click
        If GBRMetricUnitsToolStripMenuItem.Checked = True Then
            My.Settings.gbrunits = True
        Else
            My.Settings.gbrunits = False
        End If
    End Sub

    Private Sub SkipBlankApertureToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SkipBlankApertureToolStripMenuItem.Click
        If SkipBlankApertureToolStripMenuItem.Checked = True Then
            My.Settings.gbrskip = True
        Else
            My.Settings.gbrskip = False
        End If
    End Sub

    Private Sub IgnoreAperture_Click(sender As Object, e As EventArgs) Handles IgnoreAperture.Click
        If IgnoreAperture.Checked = True Then
            My.Settings.gbrignoreap = True
        Else
            My.Settings.gbrignoreap = False
        End If
    End Sub

    Private Sub GBRLoadDrill_Click(sender As Object, e As EventArgs) Handles GBRLoadDrill.Click
        If GBRLoadDrill.Checked = True Then
            My.Settings.gbrdrill = True
        Else
            My.Settings.gbrdrill = False
        End If
    End Sub

    ''' <summary>
    ''' Checked is set to True before it is tested, so a click always sets centerorigin False and
    ''' unchecks center origin, whatever the item's earlier state.
    ''' </summary>
    Private Sub CornerStartPointToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CornerStartPointToolStripMenuItem.Click
        CornerStartPointToolStripMenuItem.Checked = True
        If CornerStartPointToolStripMenuItem.Checked = True Then
            My.Settings.centerorigin = False
        Else
            My.Settings.centerorigin = True
        End If
        If CornerStartPointToolStripMenuItem.Checked = True Then
            CenterOriginToolStripMenuItem.Checked = False
        End If
        LinesGenerated = False
    End Sub

    ''' <summary>
    ''' A right-click on the trace item starts the automatic trace through the AutoTrace handler.
    ''' </summary>
    Private Sub TraceImageToolStripMenuItem_MouseDown(sender As Object, e As MouseEventArgs) Handles TraceImageToolStripMenuItem.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then AutoTraceToolStripMenuItem.PerformClick()
    End Sub

    ''' <summary>
    ''' The four corner items form one choice stored in three flags. Lower-right, upper-left and
    ''' upper-right each set their own flag, and lower-left is the state with all three False.
    ''' Choosing a corner also turns center origin off and corner start on.
    ''' </summary>
    Private Sub LowerLeftDefaultToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LowerLeftDefaultToolStripMenuItem.Click
        LinesGenerated = False
        If LowerLeftDefaultToolStripMenuItem.Checked = True Then
            LowerRightToolStripMenuItem.Checked = False
            UpperLeftToolStripMenuItem.Checked = False
            UpperRightToolStripMenuItem.Checked = False
            CenterOriginToolStripMenuItem.Checked = False
            My.Settings.centerorigin = False
            CornerStartPointToolStripMenuItem.Checked = True
            My.Settings.lrorigin = False
            My.Settings.ulorigin = False
            My.Settings.urorigin = False
        Else
            ' A click that unchecks lower-left checks it again, so this item cannot be turned off,
            ' and the flags stay False.
            LowerLeftDefaultToolStripMenuItem.Checked = True
            My.Settings.lrorigin = False
            My.Settings.ulorigin = False
            My.Settings.urorigin = False

        End If
    End Sub

    Private Sub LowerRightToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LowerRightToolStripMenuItem.Click
        LinesGenerated = False
        If LowerRightToolStripMenuItem.Checked = True Then
            LowerLeftDefaultToolStripMenuItem.Checked = False
            UpperLeftToolStripMenuItem.Checked = False
            UpperRightToolStripMenuItem.Checked = False
            CenterOriginToolStripMenuItem.Checked = False
            My.Settings.centerorigin = False
            CornerStartPointToolStripMenuItem.Checked = True
            My.Settings.lrorigin = True
            My.Settings.ulorigin = False
            My.Settings.urorigin = False
        Else
            ' Unchecking another corner falls back to lower-left with all three flags False.
            ' Center origin and corner start are not changed in this branch.
            LowerLeftDefaultToolStripMenuItem.Checked = True
            My.Settings.lrorigin = False
            My.Settings.ulorigin = False
            My.Settings.urorigin = False
        End If
    End Sub

    Private Sub UpperLeftToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UpperLeftToolStripMenuItem.Click
        LinesGenerated = False
        If UpperLeftToolStripMenuItem.Checked = True Then
            LowerLeftDefaultToolStripMenuItem.Checked = False
            LowerRightToolStripMenuItem.Checked = False
            UpperRightToolStripMenuItem.Checked = False
            CenterOriginToolStripMenuItem.Checked = False
            My.Settings.centerorigin = False
            CornerStartPointToolStripMenuItem.Checked = True
            My.Settings.lrorigin = False
            My.Settings.ulorigin = True
            My.Settings.urorigin = False
        Else
            LowerLeftDefaultToolStripMenuItem.Checked = True
            My.Settings.lrorigin = False
            My.Settings.ulorigin = False
            My.Settings.urorigin = False
        End If
    End Sub

    Private Sub UpperRightToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UpperRightToolStripMenuItem.Click
        LinesGenerated = False
        If UpperRightToolStripMenuItem.Checked = True Then
            LowerLeftDefaultToolStripMenuItem.Checked = False
            LowerRightToolStripMenuItem.Checked = False
            UpperLeftToolStripMenuItem.Checked = False
            CenterOriginToolStripMenuItem.Checked = False
            My.Settings.centerorigin = False
            CornerStartPointToolStripMenuItem.Checked = True
            My.Settings.lrorigin = False
            My.Settings.ulorigin = False
            My.Settings.urorigin = True
        Else
            LowerLeftDefaultToolStripMenuItem.Checked = True
            My.Settings.lrorigin = False
            My.Settings.ulorigin = False
            My.Settings.urorigin = False
        End If
    End Sub

    Private Sub SketchTemplateToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SketchTemplateToolStripMenuItem.Click
        LoadSketchT()
    End Sub

End Class
