' Turns the adjusted raster image into G-code for a laser or a Z-depth CNC, collects it in the
' shared FileLines list, and writes it to a file the user chooses; it also handles the black/white
' threshold prompt and restoring default settings. savegcode is the entry point from the menu and
' the toolbar: it finishes a pending trace or converts a DXF where those apply, asks for a file
' name, calls GenerateGCode for raster images, runs an optional post-process and writes FileLines.
' GenerateGCode walks the pixels either in horizontal rows (optionally bidirectional) or in a
' diagonal zigzag. For each pixel it sets the shared coordX, coordY and sz fields and calls
' generateLine, which fills line, LastLine and SkippedData; GenerateGCode then reads those fields
' to decide what to append. lastX, lastY and lastSz carry the previous pixel's state between the
' two methods, so they must be updated after every generateLine call.
Imports System
Imports System.IO
Imports System.IO.Ports
Imports System.Threading.Thread
Imports System.Drawing.Drawing2D
Imports Microsoft.Win32

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Prompts for a new black/white threshold and, when the entry is accepted, rebuilds the
    ''' preview in the active 1-bit or dithered mode. Input outside 0.1 to 1 leaves Threshold and
    ''' the setting unchanged, and so does a cancelled box, because Val of an empty entry gives 0.
    ''' </summary>
    Private Sub setthres()
        'set threshold for bw or dithered
        If TraceMode = True Then Exit Sub
        ' Runs before the prompt, whatever the answer turns out to be.
        adjustimage()
        LinesGenerated = False
        ' The current Threshold is offered as the default text.
        Dim entry As Object = InputBox("Enter Threshold 0.1 to 1 :" + vbNewLine + vbNewLine + "This threshold value determines if the pixel is" + vbNewLine + "converted to black or white, 0.4-0.7 recommended.", "B/W Threshold", Threshold)
        If Val(entry) >= 0.1 And Val(entry) <= 1 Then
            ' The raw entry is stored, not Val(entry).
            Threshold = entry
            My.Settings.setthres = Threshold
            ' For 1-bit mode, adjustimage runs again before blackwhite is applied and the result
            ' is shown; with no AdjustedImage there is nothing to redraw.
            If BW1bitToolStripMenuItem.Checked = True Then
                If AdjustedImage Is Nothing Then Exit Sub
                adjustimage()
                AdjustedImage = blackwhite(AdjustedImage)
                PBOriginal.Image = AdjustedImage
            ElseIf DitheredToolStripMenuItem.Checked = True Then
                ' In any other mode the new threshold is only stored.
                dither()
            End If
        End If
    End Sub
    ''' <summary>
    ''' This handler and the ToolStripButton2 handler both route to savegcode.
    ''' </summary>
    Private Sub SaveGCodeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveGCodeToolStripMenuItem.Click
        savegcode()
    End Sub
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        savegcode()
    End Sub
    ''' <summary>
    ''' Saves Gcode if UserValid=15 -being unlocked and running
    ''' </summary>
    Private Sub savegcode()
        ' Unless userValid equals 15, nothing is generated or saved.
        If userValid <> 15 Then Exit Sub

        ' A pending trace is converted first. Trace mode is then switched off even when PolygonS
        ' is empty.
        If TraceMode = True Then
            If PolygonS.Count > 0 Then
                PBOriginal.Image = TracedImage
                PBOriginal.BackgroundImage = Nothing
                GenerateTraceGCode()
            End If
            TraceMode = False
            TraceImageToolStripMenuItem.Checked = False
        End If

        ' With no raster image, vector mode converts the DXF and sketch mode carries on to the
        ' dialog. Any other mode has nothing to save, so it resets the status and returns.
        If AdjustedImage Is Nothing Then
            If VectorMode = True Then
                DXF2GCode()
            ElseIf SketchMode = True Then
            Else
                ToolStripStatusLabel.Text = "Ready"
                Exit Sub
            End If
        End If
        'specify the G-Code file name.
        SaveFileDialog1.FileName = Path.GetFileNameWithoutExtension(OpenFileDialog1.FileName)
        ' The default name reuses the opened file's name without its extension, and .nc is the
        ' first filter.
        SaveFileDialog1.Filter = "G-Code files (*.nc)|*.nc|Text Files (*.txt)|*.txt|All files (*.*)|*.*"
        SaveFileDialog1.Title = "Save G-Code File"
        ' Cancelling or leaving the name empty ends here, after any trace or DXF conversion above
        ' has already run.
        If (SaveFileDialog1.ShowDialog() = DialogResult.Cancel Or SaveFileDialog1.FileName = "") Then Exit Sub

        'if no lines were generated, generate gcode
        If VectorMode = False And SketchMode = False And ImageTraced = False Then GenerateGCode()

        ' Only one post-process runs; velocity mode wins when both items are checked.
        If VelocityModeToolStripMenuItem.Checked = True Then
            VelocityModePP()
        ElseIf RapidBlankToolStripMenuItem.Checked = True Then
            RapidBlankPP()
        End If
        ToolStripStatusLabel.Text = "Saving G-Code..."
        ' Refresh repaints so the status text shows before the blocking write.
        Refresh()
        ' WriteAllLines replaces any existing file at that path.
        File.WriteAllLines(SaveFileDialog1.FileName, FileLines)
        GCodeSaved = True
        ToolStripStatusLabel.Text = "Done (" & FileLines.Count.ToString & " lines)"
    End Sub
    ''' <summary>
    ''' Rebuilds FileLines from AdjustedImage. X is the pixel column times Resolution, and Y points
    ''' up: pixel row r lands at Y = (Height-1-r)*Resolution. Power is 255 minus the red channel, so
    ''' darker pixels get more power. Example: Resolution 0.1 and a 201x101 image give X 0..20 and Y
    ''' 0..10.
    ''' </summary>
    Private Sub GenerateGCode()

        LinesGenerated = False
        Dim Resolutionf As Single = Resolution
        Dim OutputWf As Single = OutputW
        Dim OutputHf As Single = OutputH
        Dim xr, yr, totalPixels, pixelx As Integer
        Dim xadj As Boolean
        ' Flags and counters shared with generateLine and the post-processors are reset, so state
        ' from a previous run does not carry into this one.
        VelocityModeApplied = False
        RapidBlankApplied = False
        SkipG01 = False
        GCodeSaved = False
        LastLine = ""
        ToolStripStatusLabel.Text = "Generating G-Code..."
        Refresh()
        FileLines = New List(Of String)
        LinesGenerated = True
        UseCenterAbs = False
        OSSkip = 0
        SkippedData = 0
        coordX = 0
        coordY = 0

        'if trace mode is active, quit trace mode to process gcode.
        If ImageTraced = True And SketchPlus = True Then
            TraceMode = False
            If PreTraceMode = 1 Then
                ToolStripButton4.Checked = True
                dither()
            End If
            If PreTraceMode = 2 Then
                ToolStripButton5.Checked = True
                greyscale()
            End If
            Refresh()
        End If

        'set the line pixel character depending if CNC mode Z is used.
        If CNCModeZToolStripMenuItem.Checked = False Then
            ' szChar is the letter generateLine writes after M03 in laser mode.
            szChar = "S"c
        Else
            szChar = "Z"c
        End If
        'Generate file header
        line = "( Generated by ValleRio ) "
        ' The origin options below insert four more comment lines at indexes 2 to 5, between the
        ' second and third of these header lines.
        FileLines.Add(line)
        line = "( Image2Gcode for Grbl )"
        FileLines.Add(line)
        line = "( Laser Max  : " & LaserMax.ToString.PadRight(7) & " )"
        FileLines.Add(line)
        line = "( Feed Rate  : " & FeedRate.ToString.PadRight(7) & " )"
        FileLines.Add(line)
        line = "( Resolution : " & Resolution.ToString.PadRight(7) & " )"
        FileLines.Add(line)

        ' Millimetres, absolute coordinates and the feed rate are set, and M05 makes the output
        ' start with the laser or spindle off.
        line = "G21"
        FileLines.Add(line)
        line = "G90"
        FileLines.Add(line)
        line = "F" + FeedRate.ToString
        FileLines.Add(line)
        line = "M05"
        FileLines.Add(line)

        'center is only applicable in absolute mode
        If CenterOriginToolStripMenuItem.Checked = True Then
            FileLines.Insert(2, "( Start Point: Center  )")
            FileLines.Insert(3, "( Frame Mode : Abs.    )")
            FileLines.Insert(4, "( X Maximum  : " & ((AdjustedImage.Width - 1) * Resolutionf).ToString("0.#").PadRight(7) & " )")
            FileLines.Insert(5, "( Y Maximum  : " & ((AdjustedImage.Height - 1) * Resolutionf).ToString("0.#").PadRight(7) & " )")

            line = "G00X0Y0F" + FeedRate.ToString
            FileLines.Add(line)
            CenterOriginX = ((AdjustedImage.Width - 1) * Resolutionf) / 2
            CenterOriginY = ((AdjustedImage.Height - 1) * Resolutionf) / 2
            line = "G92X" + CenterOriginX.ToString("0.###") + "Y" + CenterOriginY.ToString("0.###")
            FileLines.Add(line)
            line = "G90"
            FileLines.Add(line)

            'center is only applicable in absolute mode, else zero at LR corner
        ElseIf CornerStartPointToolStripMenuItem.Checked = True AndAlso (LowerRightToolStripMenuItem.Checked = True Or UpperLeftToolStripMenuItem.Checked = True Or UpperRightToolStripMenuItem.Checked = True) Then
            line = "G00X0Y0F" + FeedRate.ToString
            FileLines.Add(line)

            If LowerRightToolStripMenuItem.Checked = True Then
                FileLines.Insert(2, "( Start Point: LR      )")
                FileLines.Insert(3, "( Frame Mode : Abs.    )")
                CenterOriginX = (AdjustedImage.Width - 1) * Resolutionf
                CenterOriginY = 0
            ElseIf UpperLeftToolStripMenuItem.Checked = True Then
                FileLines.Insert(2, "( Start Point: UL      )")
                FileLines.Insert(3, "( Frame Mode : Abs.    )")
                CenterOriginX = 0
                CenterOriginY = (AdjustedImage.Height - 1) * Resolutionf
            ElseIf UpperRightToolStripMenuItem.Checked = True Then
                FileLines.Insert(2, "( Start Point: UR      )")
                FileLines.Insert(3, "( Frame Mode : Abs.    )")
                CenterOriginX = (AdjustedImage.Width - 1) * Resolutionf
                CenterOriginY = (AdjustedImage.Height - 1) * Resolutionf
            End If

            FileLines.Insert(4, "( X Maximum  : " & ((AdjustedImage.Width - 1) * Resolutionf).ToString("0.#").PadRight(7) & " )")
            FileLines.Insert(5, "( Y Maximum  : " & ((AdjustedImage.Height - 1) * Resolutionf).ToString("0.#").PadRight(7) & " )")

            line = "G92X" + CenterOriginX.ToString("0.###") + "Y" + CenterOriginY.ToString("0.###")
            FileLines.Add(line)
            line = "G90"
            FileLines.Add(line)

        Else
            ' The lower-left default needs no offset, because the bottom-left pixel already maps
            ' to X0 Y0.
            FileLines.Insert(2, "( Start Point: LL      )")
            FileLines.Insert(3, "( Frame Mode : Abs.    )")
            FileLines.Insert(4, "( X Maximum  : " & ((AdjustedImage.Width - 1) * Resolutionf).ToString("0.#").PadRight(7) & " )")
            FileLines.Insert(5, "( Y Maximum  : " & ((AdjustedImage.Height - 1) * Resolutionf).ToString("0.#").PadRight(7) & " )")
        End If

        'setup dimensions
        lastX = -1 : lastY = -1 : lastSz = LaserMin : sz = LaserMin
        totalPixels = AdjustedImage.Width * AdjustedImage.Height
        pixelx = 0

        'horizontal scanning start here
        If HorizontalScanningToolStripMenuItem.Checked = True Then
            ' Without skip-blank-lines, an explicit G01 to the top-left starts the job. With it,
            ' SkipG01 defers the G01 word to the first line actually written, where the loops
            ' prefix it.
            If CNCModeZToolStripMenuItem.Checked = False Then
                If SkipBlankLinesToolStripMenuItem.Checked = False Then
                    line = "G01 X0 Y" & ((AdjustedImage.Height - 1) * Resolutionf).ToString("0.###")
                    FileLines.Add(line)
                Else
                    SkipG01 = True
                End If
            Else
                line = "G01 X0 Y" & ((AdjustedImage.Height - 1) * Resolutionf).ToString("0.###") & " Z0"
                FileLines.Add(line)
            End If

            ' The laser or spindle is switched on at LaserMin; each move line then carries its own
            ' pixel power.
            If CNCModeZToolStripMenuItem.Checked = False Then
                line = "M03 " + szChar.ToString + LaserMin.ToString
            Else
                line = "M03"
            End If
            FileLines.Add(line)

            ' Rows run from the top (yr = Height-1) downwards. Each outer pass handles one row
            ' left to right and, when bidirectional, the next row right to left.
            yr = AdjustedImage.Height - 1
            While yr >= 0
                coordY = Resolutionf * yr

                For xr = 0 To (AdjustedImage.Width - 1)

                    coordX = Resolutionf * xr
                    ' The image row is flipped (Height-1-yr) because bitmap rows count downward
                    ' while Y counts up.
                    Dim c As Color = AdjustedImage.GetPixel(xr, (AdjustedImage.Height - 1) - yr)
                    sz = 255 - c.R
                    ' Transparent pixels, near-yellow pixels when matchdxf2sketch is set, and
                    ' exactly 254,254,254 are all treated as blank.
                    If c.A = 0 Then sz = 0
                    If matchdxf2sketch Then
                        If c.R >= 250 And c.G >= 250 And c.B <= 3 Then sz = 0
                    End If
                    If c.R = 254 And c.G = 254 And c.B = 254 Then sz = 0
                    'set pixel to laserrange 
                    sz = interpolate(sz, LaserMin, LaserMax)
                    ' In 1-bit and dithered modes, any in-between power is snapped to the nearer
                    ' end. Example: LaserMin 0 and LaserMax 1000 give a midpoint of 500, so 499
                    ' becomes 0 and 500 becomes 1000.
                    If (BW1bitToolStripMenuItem.Checked = True Or DitheredToolStripMenuItem.Checked = True) Then
                        If sz <> LaserMin And sz <> LaserMax Then
                            If sz < (((LaserMax - LaserMin) / 2) + LaserMin) Then
                                sz = LaserMin
                            Else
                                sz = LaserMax
                            End If
                        End If
                    End If

                    ' generateLine reads coordX, coordY, sz and the last* fields, and sets line,
                    ' LastLine and SkippedData.
                    generateLine()

                    pixelx = pixelx + 1

                    ' SkippedData 2 means a held run has just ended, so its end point in LastLine
                    ' is written before the current line and the whole run becomes one move.
                    ' Otherwise, right after a row-end flush (xadj) and with the power still above
                    ' LaserMin, the held point is written once more.
                    If SkippedData = 2 And String.IsNullOrEmpty(LastLine) = False Then
                        If SkipG01 = True Then LastLine = "G01 " & LastLine : SkipG01 = False
                        FileLines.Add(LastLine)
                        SkippedData = 0
                    ElseIf SkipSolidLinesToolStripMenuItem.Checked = False And lastSz > LaserMin Then
                        If String.IsNullOrEmpty(LastLine) = False Then
                            If xadj = True Then FileLines.Add(LastLine)
                        End If
                    End If

                    ' xadj lasts only for the first pixel after a row-end flush.
                    xadj = False

                    If String.IsNullOrEmpty(line) = False Then
                        ' The first move actually written receives the deferred G01 word.
                        If SkipG01 = True Then line = "G01 " & line : SkipG01 = False
                        FileLines.Add(line)
                    End If

                    ' This must follow generateLine: these are the previous-pixel values it
                    ' compares against on the next call.
                    lastX = coordX
                    lastY = coordY
                    lastSz = sz
                Next
                ' A run still held at the end of a row is written here, so the pass ends at its
                ' last pixel. This happens only when the held power is above LaserMin and solid
                ' lines are not being skipped.
                If SkipSolidLinesToolStripMenuItem.Checked = False And lastSz > LaserMin Then
                    If String.IsNullOrEmpty(LastLine) = False Then
                        If SkippedData <> 0 Then
                            If SkipG01 = True Then LastLine = "G01 " & LastLine : SkipG01 = False
                            FileLines.Add(LastLine)
                            xadj = True
                            SkippedData = 0
                        End If
                    End If
                End If
                ' The For loop leaves xr at Width, so it is stepped back to the last column and yr
                ' moves to the next row for the reverse pass. In unidirectional mode, xr becomes
                ' -1 and the row step is undone, so the reverse loop is skipped and the step after
                ' it lands on column 0 of the next row.
                xr = xr - 1
                yr = yr - 1
                If BiDirectionalScanningToolStripMenuItem.Checked = False Then
                    xr = -1
                    yr = yr + 1
                End If
                coordY = Resolutionf * yr
                While xr >= 0 And yr >= 0
                    coordX = Resolutionf * xr
                    Dim c As Color = AdjustedImage.GetPixel(xr, (AdjustedImage.Height - 1) - yr)

                    ' On the reverse pass, the move from x+1 to x gets the power of pixel x+1. On
                    ' forward rows the same span, the move ending at x+1, also carries pixel x+1,
                    ' so both directions burn the span with one value. Column 0 and the last
                    ' column keep their own pixel, and photo mode reads pixel x unchanged.
                    If PhotoModeToolStripMenuItem.Checked = False Then
                        If (xr <= (AdjustedImage.Width - 2)) And (xr > 0) Then c = AdjustedImage.GetPixel(xr + 1, (AdjustedImage.Height - 1) - yr)
                    End If

                    sz = 255 - c.R
                    If c.A = 0 Then sz = 0
                    If matchdxf2sketch Then
                        If c.R >= 250 And c.G >= 250 And c.B <= 3 Then sz = 0
                    End If
                    If c.R = 254 And c.G = 254 And c.B = 254 Then sz = 0
                    'set pixel to laserrange
                    sz = interpolate(sz, LaserMin, LaserMax)
                    If (BW1bitToolStripMenuItem.Checked = True Or DitheredToolStripMenuItem.Checked = True) Then
                        If sz <> LaserMin And sz <> LaserMax Then
                            If sz < (((LaserMax - LaserMin) / 2) + LaserMin) Then
                                sz = LaserMin
                            Else
                                sz = LaserMax
                            End If
                        End If
                    End If

                    generateLine()

                    pixelx = pixelx + 1
                    If SkippedData = 2 And String.IsNullOrEmpty(LastLine) = False Then
                        If SkipG01 = True Then LastLine = "G01 " & LastLine : SkipG01 = False
                        FileLines.Add(LastLine)
                        SkippedData = 0
                    ElseIf SkipSolidLinesToolStripMenuItem.Checked = False And lastSz > LaserMin Then
                        If String.IsNullOrEmpty(LastLine) = False Then
                            If xadj = True Then FileLines.Add(LastLine)
                        End If
                    End If

                    xadj = False

                    If String.IsNullOrEmpty(line) = False Then
                        If SkipG01 = True Then line = "G01 " & line : SkipG01 = False
                        FileLines.Add(line)
                    End If

                    lastX = coordX
                    lastY = coordY
                    lastSz = sz
                    xr = xr - 1
                End While
                If SkipSolidLinesToolStripMenuItem.Checked = False And lastSz > LaserMin Then
                    If String.IsNullOrEmpty(LastLine) = False Then
                        If SkippedData <> 0 Then
                            If SkipG01 = True Then LastLine = "G01 " & LastLine : SkipG01 = False
                            FileLines.Add(LastLine)
                            xadj = True
                            SkippedData = 0
                        End If
                    End If
                End If
                ' Brings xr from -1 back to column 0 and moves to the next row for the next
                ' forward pass.
                xr = xr + 1
                yr = yr - 1
                ' Progress is pixels visited divided by Width*Height, shown in fixed-point format.
                ToolStripStatusLabel.Text = "Generating G-Code... " & Format(pixelx / totalPixels * 100, "f") & "%"
                Refresh()
                ' When userValid is not 15, generation stops at the end of the outer pass in which
                ' FileLines exceeds 10,000 lines, so the job is cut short.
                If userValid <> 15 Then
                    If FileLines.Count > 10000 Then Exit While
                End If
            End While
        Else
            'vertical scanning
            If CNCModeZToolStripMenuItem.Checked = False Then
                line = "G00 X0 Y0"
            Else
                line = "G00 X0 Y0 Z0"
            End If
            FileLines.Add(line)
            ' A bare G01 makes every following coordinate-only line a feed move.
            line = "G01"
            FileLines.Add(line)

            If CNCModeZToolStripMenuItem.Checked = False Then
                line = "M03 S" + LaserMin.ToString
            Else
                line = "M03"
            End If
            FileLines.Add(line)

            ' This mode walks anti-diagonals (x + y constant) in a zigzag, down-right then
            ' up-left, starting at X0 Y0. Example: for a 3x2 image the visiting order is (0,0),
            ' (1,0), (0,1), (1,1), (2,0), (2,1).
            xr = 0
            yr = 0
            While xr < AdjustedImage.Width Or yr < AdjustedImage.Height
                'vertical start here 
                While xr < AdjustedImage.Width And yr >= 0
                    coordY = Resolutionf * yr
                    coordX = Resolutionf * xr
                    Dim c As Color = AdjustedImage.GetPixel(xr, (AdjustedImage.Height - 1) - yr)
                    sz = 255 - c.R
                    If c.A = 0 Then sz = 0
                    If matchdxf2sketch Then
                        If c.R >= 250 And c.G >= 250 And c.B <= 3 Then sz = 0
                    End If
                    If c.R = 254 And c.G = 254 And c.B = 254 Then sz = 0
                    'set pixel to laserrange 
                    sz = interpolate(sz, LaserMin, LaserMax)
                    If (BW1bitToolStripMenuItem.Checked = True Or DitheredToolStripMenuItem.Checked = True) Then
                        If sz <> LaserMin And sz <> LaserMax Then
                            If sz < (((LaserMax - LaserMin) / 2) + LaserMin) Then
                                sz = LaserMin
                            Else
                                sz = LaserMax
                            End If
                        End If
                    End If

                    generateLine()

                    pixelx = pixelx + 1

                    ' The same flushing rules as the horizontal passes apply here, but without the
                    ' SkipG01 prefix.
                    If SkippedData = 2 And String.IsNullOrEmpty(LastLine) = False Then
                        FileLines.Add(LastLine)
                        SkippedData = 0
                    ElseIf SkipSolidLinesToolStripMenuItem.Checked = False And lastSz > LaserMin Then
                        If String.IsNullOrEmpty(LastLine) = False Then
                            If xadj = True Then FileLines.Add(LastLine)
                        End If
                    End If

                    xadj = False

                    If String.IsNullOrEmpty(line) = False Then
                        FileLines.Add(line)
                    End If

                    lastX = coordX
                    lastY = coordY
                    lastSz = sz
                    xr = xr + 1
                    yr = yr - 1
                End While
                If SkipSolidLinesToolStripMenuItem.Checked = False And lastSz > LaserMin Then
                    If String.IsNullOrEmpty(LastLine) = False Then
                        If SkippedData <> 0 Then
                            FileLines.Add(LastLine)
                            xadj = True
                            SkippedData = 0
                        End If
                    End If
                End If
                ' Steps back to the last pixel visited. The next diagonal starts one column to the
                ' right along the bottom, or one row up once the right column has been reached.
                xr = xr - 1
                yr = yr + 1
                If xr >= AdjustedImage.Width - 1 Then
                    yr = yr + 1
                Else
                    xr = xr + 1
                End If

                'vertical reverse starts here
                While xr >= 0 And yr < AdjustedImage.Height
                    coordY = Resolutionf * yr
                    coordX = Resolutionf * xr
                    Dim c As Color = AdjustedImage.GetPixel(xr, (AdjustedImage.Height - 1) - yr)
                    ' As on the horizontal reverse pass, the up-left move gets the pixel one step
                    ' back along the path, (x+1, y-1), when that pixel lies inside the image and
                    ' y-1 is above 0.
                    If PhotoModeToolStripMenuItem.Checked = False Then
                        If (yr - 1) > 0 And (xr + 1) < AdjustedImage.Width Then
                            c = AdjustedImage.GetPixel(xr + 1, (AdjustedImage.Height - 1) - (yr - 1))
                        End If
                    End If
                    sz = 255 - c.R
                    If c.A = 0 Then sz = 0
                    If matchdxf2sketch Then
                        If c.R >= 250 And c.G >= 250 And c.B <= 3 Then sz = 0
                    End If
                    If c.R = 254 And c.G = 254 And c.B = 254 Then sz = 0
                    'set pixel to laserrange
                    sz = interpolate(sz, LaserMin, LaserMax)
                    If (BW1bitToolStripMenuItem.Checked = True Or DitheredToolStripMenuItem.Checked = True) Then
                        If sz <> LaserMin And sz <> LaserMax Then
                            If sz < (((LaserMax - LaserMin) / 2) + LaserMin) Then
                                sz = LaserMin
                            Else
                                sz = LaserMax
                            End If
                        End If
                    End If

                    generateLine()

                    pixelx = pixelx + 1

                    If SkippedData = 2 And String.IsNullOrEmpty(LastLine) = False Then
                        FileLines.Add(LastLine)
                        SkippedData = 0
                    ElseIf SkipSolidLinesToolStripMenuItem.Checked = False And lastSz > LaserMin Then
                        If String.IsNullOrEmpty(LastLine) = False Then
                            If xadj = True Then FileLines.Add(LastLine)
                        End If
                    End If

                    xadj = False

                    If String.IsNullOrEmpty(line) = False Then
                        FileLines.Add(line)
                    End If

                    lastX = coordX
                    lastY = coordY
                    lastSz = sz
                    xr = xr - 1
                    yr = yr + 1
                End While

                If SkipSolidLinesToolStripMenuItem.Checked = False And lastSz > LaserMin Then
                    If String.IsNullOrEmpty(LastLine) = False Then
                        If SkippedData <> 0 Then
                            FileLines.Add(LastLine)
                            xadj = True
                            SkippedData = 0
                        End If
                    End If
                End If

                ' Steps back onto the image. The next diagonal starts one column to the right
                ' along the top row, or one row up along the left column before the top is
                ' reached.
                xr = xr + 1
                yr = yr - 1
                If yr >= AdjustedImage.Height - 1 Then
                    xr = xr + 1
                Else
                    yr = yr + 1
                End If

                ToolStripStatusLabel.Text = "Generating G-Code... " & Format(pixelx / totalPixels * 100, "f") & "%"
                Refresh()
                ' The same 10,000-line limit applies when userValid is not 15.
                If userValid <> 15 Then
                    If FileLines.Count > 10000 Then Exit While
                End If
            End While
        End If

        maxx = (AdjustedImage.Width - 1) * Resolutionf
        maxy = (AdjustedImage.Height - 1) * Resolutionf

        'frame around image
        If ToolStripMenuItem1.Checked = True Then
            line = "M05"
            FileLines.Add(line)
            If CNCModeZToolStripMenuItem.Checked = False Then
                line = "G00 X0 Y0"
            Else
                line = "G00 X0 Y0 Z0"
            End If
            FileLines.Add(line)

            If CNCModeZToolStripMenuItem.Checked = False Then
                If FrameMode = 1 Then
                    line = "M03 S" + LaserMax.ToString
                Else
                    line = "M03 S" + LaserMin.ToString
                End If
            Else
                ' In CNC mode, M03 is written here and the Z move is written by the shared Add
                ' after the If.
                line = "M03"
                FileLines.Add(line)

                If FrameMode = 1 Then
                    line = "G01 Z" + ZDepth.ToString("0.###") + " F" + FeedRate.ToString
                Else
                    line = "G01 Z0 F" + FeedRate.ToString
                End If
            End If
            FileLines.Add(line)

            line = "G01 X0 Y" & ((AdjustedImage.Height - 1) * Resolutionf).ToString("0.###")
            FileLines.Add(line)
            line = "G01 X" & ((AdjustedImage.Width - 1) * Resolutionf).ToString("0.###") & " Y" & _
                ((AdjustedImage.Height - 1) * Resolutionf).ToString("0.###")
            FileLines.Add(line)

            line = "G01 X" & ((AdjustedImage.Width - 1) * Resolutionf).ToString("0.###") & " Y0"
            FileLines.Add(line)
            line = "G01 X0 Y0"
            FileLines.Add(line)
        End If

        ' In laser mode the power drops to S0 before M05; in CNC mode Z is first returned to 0 by
        ' a rapid move.
        If CNCModeZToolStripMenuItem.Checked = False Then
            line = "M03 S0"
            FileLines.Add(line)
            line = "M05"
        Else
            line = "G00 Z0"
            FileLines.Add(line)
            line = "M05"
        End If
        FileLines.Add(line)

        'center is only applicable in absolute mode
        If CenterOriginToolStripMenuItem.Checked = True Or (CornerStartPointToolStripMenuItem.Checked = True AndAlso (LowerRightToolStripMenuItem.Checked = True Or UpperLeftToolStripMenuItem.Checked = True Or UpperRightToolStripMenuItem.Checked = True)) Then
            line = "G00X" + CenterOriginX.ToString("0.###") + "Y" + CenterOriginY.ToString("0.###")
            FileLines.Add(line)
            line = "G92X0Y0"
            FileLines.Add(line)
        Else
            line = "G00 X0 Y0"
            FileLines.Add(line)
        End If

        ' SkipM30 suppresses M30 for one run only, since it is cleared straight afterwards.
        If EndProgramM30ToolStripMenuItem.Checked = True And SkipM30 = False Then
            line = "M30"
            FileLines.Add(line)
        End If
        SkipM30 = False
        ToolStripStatusLabel.Text = "Ready"
        Refresh()
    End Sub
    ''' <summary>
    ''' Builds the move line for the current pixel into line, or holds it back. In skip-blank mode,
    ''' consecutive pixels with equal power are not written: the newest one is kept in LastLine with
    ''' SkippedData 1. When the power changes, SkippedData becomes 2 and GenerateGCode writes
    ''' LastLine and then line. Example: for powers 500, 500, 500, 0 along a row, pixels two and
    ''' three only update LastLine. Pixel four yields an S0 line, giving one move to pixel three at
    ''' 500 followed by one move to pixel four at 0.
    ''' </summary>
    Private Sub generateLine()

        ' Lengthf is the X of the last column, (Width-1)*Resolution.
        Dim Lengthf As Single = Convert.ToSingle(Resolution) * AdjustedImage.Width - Convert.ToSingle(Resolution)
        If CNCModeZToolStripMenuItem.Checked = False Then
            line = ""
        Else
            line = "G01 "
        End If

        ' Without overscan, a horizontal row change at the first or last column is forced to
        ' LaserMin and any held point is dropped, so the step between rows is made at minimum
        ' power.
        If OverScanToolStripMenuItem.Checked = False AndAlso HorizontalScanningToolStripMenuItem.Checked = True AndAlso SkipG01 = False AndAlso coordY <> lastY Then
            If coordX = 0 Or coordX = Lengthf Then
                sz = LaserMin
                SkippedData = 1 'jump over x coordinates if white
                OSSkip = -1
                LastLine = ""
            End If
        Else
            OSSkip = 0
        End If

        coordXStr = coordX.ToString("0.###")
        coordYStr = coordY.ToString("0.###")

        ' Unchanged axes are left out, using the last* values for the comparison.
        If coordX <> lastX Then
            line = line + "X" + coordXStr + " "
        End If

        If coordY <> lastY Then
            line = line + "Y" + coordYStr + " "
        End If

        Dim zstepSz As Single
        If CNCModeZToolStripMenuItem.Checked = False Then
            ' While the G01 word is still deferred and nothing is held, the power is written as 0.
            If (SkipG01 = True) And (SkippedData = 0) Then
                szStr = "M03 " + szChar + "0"
            Else
                szStr = "M03 " + szChar + sz.ToString
            End If
        Else
            ' Depth scales linearly, so sz 0 gives Z0 and sz 255 gives ZDepth. Example: ZDepth 2
            ' and sz 51 give Z0.4.
            zstepSz = (ZDepth / 255) * sz
            szStr = "Z" + zstepSz.ToString("0.###")
        End If
        line = line + szStr

        ' The held point always carries both axes, so it stays complete when it is written later.
        If (SkipBlankLinesToolStripMenuItem.Checked = True) And (sz = lastSz) Then
            If CNCModeZToolStripMenuItem.Checked = False Then
                LastLine = "X" + coordXStr + " Y" + coordYStr + " " + szStr
            Else
                zstepSz = (ZDepth / 255) * sz
                LastLine = "G01 X" + coordXStr + " Y" + coordYStr + " Z" + zstepSz.ToString("0.###")
            End If
            line = ""
            SkippedData = 1
            Exit Sub
        End If


        ' Leaving a held run at LaserMin marks it for flushing and returns early.
        If SkipBlankLinesToolStripMenuItem.Checked = True Then
            If OverScanToolStripMenuItem.Checked = False Then
                If sz = LaserMin Then
                    If SkippedData = 1 Then
                        If String.IsNullOrEmpty(line) = False Then SkippedData = 2
                        Exit Sub
                    End If
                End If
            End If
        End If

        ' Any power change after a held run sets SkippedData to 2, so the caller writes LastLine
        ' before line.
        If SkippedData = 1 Then
            If String.IsNullOrEmpty(line) = False Then SkippedData = 2
        End If

    End Sub
    ''' <summary>
    ''' After confirmation, My.Settings is reset to its defaults, loaded back into the form, and the
    ''' image is redrawn.
    ''' </summary>
    Private Sub ResetDefaultsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetDefaultsToolStripMenuItem.Click
        Dim result As DialogResult = MessageBox.Show("Confirm you want to restore defaults, custom settings will be overwritten.", "Restore Defaults", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If result = DialogResult.Yes Then
            ToolStripStatusLabel.Text = "Restoring Defaults"
            My.Settings.Reset()
            LoadSettings()
            UpdateImage()
        End If
    End Sub

End Class
