' Draws the imported vector segments into a preview bitmap and turns the same segments into a Grbl
' G-code program in FileLines; it also opens a PLT file for reading. Each DXFPoints entry is the
' text "x1,y1,x2,y2,colour". drawDXF and DXF2GCode both read DXFPoints, the minx/miny/maxx/maxy
' extents and menu check states. drawDXF clears VectorMode when the list is empty, and DXF2GCode
' exits unless VectorMode is set. DXF2GCode writes a header, sets up the origin, repeats the
' cutting pass repeats+1 times, optionally traces a frame, then returns the head and ends the
' program.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.IO.Ports
Imports CsPotrace
Imports gTraceOutline
Imports System.IO
Imports System.Math


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub drawDXF()
        ' A Nothing list means no vector file is loaded, so the current preview is left as it is.
        If DXFPoints Is Nothing Then Exit Sub

        ' An empty list clears VectorMode and LinesGenerated, so a later DXF2GCode call exits at
        ' its first test and writes no program.
        If DXFPoints.Count = 0 Then
            MessageBox.Show("No supported entities were found," & vbNewLine & "unblock and convert to segments.", "Vector Import", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            VectorMode = False
            LinesGenerated = False
            Exit Sub
        End If

        Dim W1, H1 As Integer
        Dim Bitmap1 As Bitmap
        Dim g1 As Graphics
        Dim P1 As Pen
        Dim wd As Integer
        Dim ht As Integer
        Dim lx1, ly1, lx2, ly2 As Single
        ' The extents are rounded up, multiplied by 10 and divided by 10 again below, so the scale
        ' works from Ceiling(max). For example, maxx 12.3 gives wd 130, and a 402-pixel panel
        ' gives WidthScale 400/13, about 30.77.
        wd = Ceiling(maxx) * 10
        ht = Ceiling(maxy) * 10
        Dim WidthScale As Single = (Panel1.Width - 2) / (wd / 10)
        Dim HeightScale As Single = (Panel1.Height - 2) / (ht / 10)
        ' Using the smaller scale on both axes keeps the drawing's proportions while it fits the
        ' panel in both directions. The 2 subtracted from the panel size leaves a one-pixel margin
        ' on each side.
        WidthScale = Min(WidthScale, HeightScale)    'select minimum scale
        HeightScale = WidthScale
        PBOriginal.Width = Panel1.Width
        PBOriginal.Height = Panel1.Height
        ' When the vectors are matched to the sketch, the bitmap is four times the sketch size and
        ' drawing is scaled by 4 below. Otherwise the bitmap is the size of the panel.
        If matchdxf2sketch = True Then
            W1 = sketchW * 4
            H1 = sketchH * 4
        Else
            W1 = Panel1.Width
            H1 = Panel1.Height
        End If

        Bitmap1 = New Bitmap(W1, H1)

        ' GDI+ draws a zero-width pen as the thinnest line it can, so lines stay one pixel wide
        ' whatever scale transform is used.
        P1 = New Pen(Color.FromArgb(0, 0, 0), 0)

        g1 = Graphics.FromImage(Bitmap1)
        If AntiAliasDisplayToolStripMenuItem.Checked = True Then
            g1.SmoothingMode = SmoothingMode.AntiAlias
        End If
        ' The scale is chosen in this order: sketch matching, then auto zoom, then the manual
        ' gMagX/gMagY factors.
        If matchdxf2sketch = True Then
            g1.ScaleTransform(4, 4, MatrixOrder.Append)
        ElseIf AutoZoomToolStripMenuItem1.Checked = True Then
            g1.ScaleTransform(WidthScale, HeightScale, MatrixOrder.Append)
        Else
            g1.ScaleTransform(gMagX, gMagY, MatrixOrder.Append)
        End If

        ' Field 4 is a colour index that picks the pen colour. Indexes 0, 7 and any value not
        ' listed draw in black.
        For Each point In DXFPoints
            Dim str() = point.Split(New Char() {","c})
            lx1 = str(0)
            ly1 = str(1)
            lx2 = str(2)
            ly2 = str(3)
            If str(4) = "0" Then
                P1.Color = Color.Black
            ElseIf str(4) = "1" Then
                P1.Color = Color.Red
            ElseIf str(4) = "2" Then
                P1.Color = Color.Yellow
            ElseIf str(4) = "3" Then
                P1.Color = Color.Green
            ElseIf str(4) = "4" Then
                P1.Color = Color.Cyan
            ElseIf str(4) = "5" Then
                P1.Color = Color.Blue
            ElseIf str(4) = "6" Then
                P1.Color = Color.Purple
            ElseIf str(4) = "7" Then
                P1.Color = Color.Black
            ElseIf str(4) = "30" Then
                P1.Color = Color.Orange
            Else
                P1.Color = Color.Black
            End If
            g1.DrawLine(P1, lx1, ly1, lx2, ly2)
        Next
        ' The Graphics object is released before the bitmap is rotated and handed to the picture
        ' box.
        g1.Dispose()
        P1.Dispose()

        ' DXF Y grows upward and bitmap Y grows downward, so the finished image is flipped
        ' vertically. libgdiplus ignores a flip that comes with no turn, so it is made as a
        ' transpose and a quarter turn.
        Bitmap1.RotateFlip(RotateFlipType.Rotate90FlipX)
        Bitmap1.RotateFlip(RotateFlipType.Rotate270FlipNone)
        ' The bitmap is already drawn at its final scale, so it is placed at the top-left without
        ' stretching. A bitmap larger than the control is cut off.
        PBOriginal.SizeMode = PictureBoxSizeMode.Normal
        PBOriginal.BackgroundImage = Bitmap1
        PBOriginal.BackgroundImageLayout = ImageLayout.None

    End Sub

    Private Sub ImportDXFToolStripMenuItem_Click(ByVal sender As System.Object, _
                                                 ByVal e As System.EventArgs) Handles ImportDXFToolStripMenuItem.Click
        ' All import work happens in ImportDXF. The handler passes nothing to it.
        ImportDXF()

    End Sub


    Private Sub DXF2GCode()
        ' Nothing is generated until a vector file has set VectorMode.
        If VectorMode = False Then Exit Sub
        GCodeSaved = False

        Dim lx1, ly1, lx2, ly2 As Single
        Dim vfr As Integer
        ' abscpav is a percentage. For example, 10 gives absp 0.1, which the absolute colour modes
        ' below multiply by 1 to 4.
        Dim absp As Single = abscpav / 100
        Dim parse0() As String
        Dim parse1() As String

        Dim lpow As Integer

        Dim jointolerance As Single

        Dim ba As Single                        'beam angle
        Dim z As Single

        ' The scan resolution is the starting value for both the coordinate shift and the join
        ' tolerance.
        jointolerance = System.Convert.ToSingle(Resolution)   'scan resolution in inches

        If ToolStripMenuItem1.Checked = True Then
            ' Taken from the raw resolution before the auto-join step below scales jointolerance, so the
            ' shift does not grow with the join tolerance. It is stored as an Integer: resolution
            ' 0.1 gives a shift of 5 on every coordinate.
            xyshift = jointolerance * 50
        Else
            xyshift = 0
        End If

        If (DXFOptimizerToolStripMenuItem.Checked = True) Then
            If (AdvancedAutoJoinToolStripMenuItem.Checked = True) Then
                ' jointolerance becomes the tolerance for "head already in position": resolution 0.08 gives
                ' 0.4, while 0.2 would give 1.0 and is capped at 0.5.
                jointolerance *= 5
                If jointolerance > 0.5 Then jointolerance = 0.5
            End If
        End If

        ' A new list replaces any earlier program, so each run starts with empty output.
        FileLines = New List(Of String)           'lines of data written to file

        ' This method only ever sets UseCenterAbs to True and never clears it.
        If (CenterOriginToolStripMenuItem.Checked = True) Then

            If AbsoluteToolStripMenuItem.Checked = True Then
                UseCenterAbs = True
            End If
            If matchdxf2sketch = True Then
                UseCenterAbs = True
            End If

        End If

        ' Marks fresh vector output and clears the flags of the two post-processing steps, so they
        ' can be applied again to this program.
        LinesGenerated = True
        VelocityModeApplied = False
        RapidBlankApplied = False

        ' Only the laser-mode lines below write szChar. The CNC-mode lines use Z depths instead.
        If (CNCModeZToolStripMenuItem.Checked = False) Then
            szChar = "S"c                       'S for PWM
        Else
            szChar = "Z"c                       'Z for CNC mode
        End If

        ' The header lines at indexes 0 and 1 stay in place. The start-point and frame comments
        ' are inserted later at indexes 2 to 5, which pushes the power and feed lines down. For
        ' example, centre origin with Extents framing puts the Start Point line at 2, the Frame
        ' Mode line at 3, and Laser Power at 4.
        line = "( Generated by ValleRio ) "      'Write Program Header (Laser Mode)
        FileLines.Add(line)
        line = "(  DXF2Gcode for Grbl  )"
        FileLines.Add(line)
        line = "( Laser Power: " & LaserMax.ToString.PadRight(7) & " )"
        FileLines.Add(line)
        line = "( Vector Rate: " & FeedRate3.ToString.PadRight(7) & " )"
        FileLines.Add(line)
        line = "( Rapid Feed : " & FeedRate2.ToString.PadRight(7) & " )"
        FileLines.Add(line)
        ' G21 selects millimetres and G90 absolute coordinates. F sets the vector feed, and M05
        ' leaves the laser or spindle off until cutting starts.
        line = "G21"
        FileLines.Add(line)
        line = "G90"
        FileLines.Add(line)
        line = "F" & FeedRate3.ToString
        FileLines.Add(line)
        line = "M05"
        FileLines.Add(line)

        'Move to Start Point (Origin)
        If CenterOriginToolStripMenuItem.Checked = True Then
            FileLines.Insert(2, "( Start Point: Center  )")

            ' The head first goes to 0,0. The G92 below then declares that spot to be
            ' CenterOriginX/Y, so the point in the drawing at those coordinates lies where the
            ' head stood.
            line = "G00X0Y0F" & FeedRate3.ToString
            FileLines.Add(line)

            If ToolStripMenuItem1.Checked = True Then
                ' With the shift option on, the centre is taken from the shifted frame, which is
                ' widened by xyshift on both sides. For example, maxx 100 and xyshift 5 give
                ' (100+10)/2 = 55. Without the option, it is the middle of the extents: minx 10
                ' and maxx 90 give 50.
                CenterOriginX = (maxx + (xyshift * 2)) / 2
                CenterOriginY = (maxy + (xyshift * 2)) / 2
            Else
                CenterOriginX = minx + ((maxx - minx) / 2)
                CenterOriginY = miny + ((maxy - miny) / 2)
            End If

            ' Absolute framing or sketch matching overrides the centre chosen just above with half
            ' of maxx and maxy, ignoring minx, miny and the shift.
            If AbsoluteToolStripMenuItem.Checked = True Or matchdxf2sketch = True Then
                CenterOriginX = maxx / 2
                CenterOriginY = maxy / 2
                FileLines.Insert(3, "( Frame Mode : Abs.    )")
                FileLines.Insert(4, "( X Maximum  : " & maxx.ToString("0.#").PadRight(7) & " )")
                FileLines.Insert(5, "( Y Maximum  : " & maxy.ToString("0.#").PadRight(7) & " )")
            Else
                FileLines.Insert(3, "( Frame Mode : Extents )")
            End If

            line = "G92X" & CenterOriginX.ToString("0.###") & "Y" & CenterOriginY.ToString("0.###")
            FileLines.Add(line)
            line = "G90"
            FileLines.Add(line)

        ElseIf CornerStartPointToolStripMenuItem.Checked = True _
            And (LowerRightToolStripMenuItem.Checked = True _
                Or UpperLeftToolStripMenuItem.Checked = True _
                Or UpperRightToolStripMenuItem.Checked = True) Then

            ' A corner start makes that corner of the extents the head's starting point.
            ' Lower-left is not in this test and falls to the final branch.
            line = "G00X0Y0F" & FeedRate3.ToString
            FileLines.Add(line)

            If LowerRightToolStripMenuItem.Checked = True Then
                FileLines.Insert(2, "( Start Point: LR      )")
                CenterOriginX = maxx
                CenterOriginY = 0
            ElseIf UpperLeftToolStripMenuItem.Checked = True Then
                FileLines.Insert(2, "( Start Point: UL      )")
                CenterOriginX = 0
                CenterOriginY = maxy
            ElseIf UpperRightToolStripMenuItem.Checked = True Then
                FileLines.Insert(2, "( Start Point: UR      )")
                CenterOriginX = maxx
                CenterOriginY = maxy
            End If

            FileLines.Insert(3, "( Frame Mode : Extents )")


            line = "G92X" & CenterOriginX.ToString("0.###") & "Y" & CenterOriginY.ToString("0.###")
            FileLines.Add(line)
            line = "G90"
            FileLines.Add(line)

        Else
            ' With a lower-left start, no G92 is written, so drawing coordinates are used directly
            ' as machine coordinates.
            FileLines.Insert(2, "( Start Point: LL      )")

            FileLines.Insert(3, "( Frame Mode : Abs.    )")
            FileLines.Insert(4, "( X Maximum  : " & maxx.ToString("0.#").PadRight(7) & " )")
            FileLines.Insert(5, "( Y Maximum  : " & maxy.ToString("0.#").PadRight(7) & " )")

        End If

        ' The first segment's start is used for the opening move and for the return before each
        ' extra pass. DXFPoints must hold at least one entry at this point.
        parse0 = DXFPoints(0).Split(",")
        lx1 = parse0(0) + xyshift
        ly1 = parse0(1) + xyshift

        If (CNCModeZToolStripMenuItem.Checked = False) Then
            ' This move to the first start uses the rapid rate FeedRate2 before any cutting power
            ' is applied. In CNC mode it also holds Z at 0.
            line = "G01 X" & (lx1).ToString("0.###") & " Y" & (ly1).ToString("0.###") & " F" & FeedRate2.ToString
        Else
            line = "G01 X" & (lx1).ToString("0.###") & " Y" & (ly1).ToString("0.###") & " Z0" & " F" & FeedRate2.ToString
        End If
        FileLines.Add(line)

        If (CNCModeZToolStripMenuItem.Checked = False) Then
            ' The laser is switched on at LaserMin, so travel before the first cut uses minimum
            ' power.
            line = "M03 " & szChar.ToString & LaserMin.ToString
        Else
            line = "M03"
        End If
        FileLines.Add(line)

        ' DXFshapes counts separate paths, starting at 1 for the first. npx/npy track where the
        ' head is, so joins can be detected.
        DXFshapes = 1
        Dim npx As Single = lx1
        Dim npy As Single = ly1

        ' Passes run for k = 0 to repeats, so repeats 0 gives one pass and 2 gives three.
        For k = 0 To repeats

            For Each point In DXFPoints
                parse1 = point.Split(",")    'break into array of points
                lx1 = parse1(0) + xyshift
                ly1 = parse1(1) + xyshift
                lx2 = parse1(2) + xyshift
                ly2 = parse1(3) + xyshift

                ' Each segment starts at full power and vector feed. Its colour then either raises
                ' the feed toward FeedRate2 or lowers the power, in steps of 0.2 for colours 1,
                ' 6/30, 5 and 3. For example, with LaserMax 1000 and LaserMin 0, relative colour 5
                ' gives 1000 - 600 = 400. With absp 0.1, absolute colour 3 gives 1000 - 400 = 600.
                ' With FeedRate3 500 and FeedRate2 3000, relative feed for colour 1 gives 500 +
                ' 500 = 1000.
                lpow = LaserMax
                vfr = FeedRate3

                If parse1(4) = "7" Then
                    If DXFColorsForFeedRateToolStripMenuItem.Checked = True Then
                        vfr = FeedRate3
                    Else
                        lpow = LaserMax
                    End If
                ElseIf parse1(4) = "1" Then
                    If DXFColorsForFeedRateToolStripMenuItem.Checked = True Then
                        If UseAbsoluteToolStripMenuItem.Checked = False Then
                            vfr = vfr + ((FeedRate2 - FeedRate3) * 0.2)
                        Else
                            vfr = FeedRate3 + (FeedRate3 * absp * 1)
                        End If
                    Else
                        If UseAbsoluteToolStripMenuItem.Checked = False Then
                            lpow = lpow - ((LaserMax - LaserMin) * 0.2)
                        Else
                            lpow = LaserMax - (LaserMax * absp * 1)
                        End If
                    End If
                ElseIf parse1(4) = "6" Or parse1(4) = "30" Then
                    If DXFColorsForFeedRateToolStripMenuItem.Checked = True Then
                        If UseAbsoluteToolStripMenuItem.Checked = False Then
                            vfr = vfr + ((FeedRate2 - FeedRate3) * 0.4)
                        Else
                            vfr = FeedRate3 + (FeedRate3 * absp * 2)
                        End If
                    Else
                        If UseAbsoluteToolStripMenuItem.Checked = False Then
                            lpow = lpow - ((LaserMax - LaserMin) * 0.4)
                        Else
                            lpow = LaserMax - (LaserMax * absp * 2)
                        End If
                    End If
                ElseIf parse1(4) = "5" Then
                    If DXFColorsForFeedRateToolStripMenuItem.Checked = True Then
                        If UseAbsoluteToolStripMenuItem.Checked = False Then
                            vfr = vfr + ((FeedRate2 - FeedRate3) * 0.6)
                        Else
                            vfr = FeedRate3 + (FeedRate3 * absp * 3)
                        End If
                    Else
                        If UseAbsoluteToolStripMenuItem.Checked = False Then
                            lpow = lpow - ((LaserMax - LaserMin) * 0.6)
                        Else
                            lpow = LaserMax - (LaserMax * absp * 3)
                        End If
                    End If
                ElseIf parse1(4) = "3" Then
                    If DXFColorsForFeedRateToolStripMenuItem.Checked = True Then
                        If UseAbsoluteToolStripMenuItem.Checked = False Then
                            vfr = vfr + ((FeedRate2 - FeedRate3) * 0.8)
                        Else
                            vfr = FeedRate3 + (FeedRate3 * absp * 4)
                        End If
                    Else
                        If UseAbsoluteToolStripMenuItem.Checked = False Then
                            lpow = lpow - ((LaserMax - LaserMin) * 0.8)
                        Else
                            lpow = LaserMax - (LaserMax * absp * 4)
                        End If
                    End If
                ElseIf parse1(4) = "2" Then
                    ' With Skip Minimum Power on, colour 2 segments are not written at all. The
                    ' jump also skips the npx/npy update, so the next segment is tested against
                    ' the last written end.
                    If SkipMinimumPowerToolStripMenuItem.Checked = True Then
                        GoTo skip
                    ElseIf DXFColorsForFeedRateToolStripMenuItem.Checked = True Then
                        vfr = FeedRate2
                    Else
                        lpow = LaserMin
                    End If
                End If

                ' The absolute modes can go outside the power range, so power is held between
                ' LaserMin and LaserMax. For example, absp 0.3 with colour 3 gives 1000 - 1200 =
                ' -200, which becomes LaserMin.
                If lpow < LaserMin Then lpow = LaserMin
                If lpow > LaserMax Then lpow = LaserMax

                'is the head already in position?
                Dim startx, starty As Boolean
                ' A segment that starts within jointolerance of the last end continues the current path
                ' without a travel move. Otherwise it counts as a new shape.
                If (lx1 >= npx - jointolerance And lx1 <= npx + jointolerance) Then
                    startx = True
                Else
                    startx = False
                End If
                ' Both axes must fall within the tolerance. With jointolerance 0.4 and the last
                ' end at (10,10), a start at (10.3,9.8) joins the path, while one at (10.5,10)
                ' starts a new shape.
                If (ly1 >= npy - jointolerance) And (ly1 <= npy + jointolerance) Then
                    starty = True
                Else
                    starty = False
                End If

                If VectorFeedRateToolStripMenuItem.Checked = True Then

                    ' Atan2 in degrees with Abs gives 0 to 180. The folding below maps this to
                    ' 0..90, where 0 is horizontal and 90 vertical. For example, 135° becomes 90 -
                    ' 45 = 45, and dividing by 90 then gives 0.5.
                    ba = Abs(Atan2(ly2 - ly1, lx2 - lx1) * (180 / PI))

                    If ba > 270 Then
                        ba = 90 - (ba - 270)
                    ElseIf ba > 180 Then
                        ba = 90 - (ba - 180)
                    ElseIf ba > 90 Then
                        ba = 90 - (ba - 90)
                    End If

                    If ba > 0 Then
                        ba = ba / 90
                    End If

                    If LaserPowerVFRToolStripMenuItem.Checked = True Then
                        If SwapXYToolStripMenuItem.Checked = False Then
                            ' Unless Swap XY is checked, ba is inverted, so horizontal segments
                            ' get the full change. With vfrp 20, a horizontal segment at power
                            ' 1000 drops to 1000 - 200 = 800.
                            ba = 1 - ba
                        End If

                        z = ba * (vfrp / 100)
                        lpow = lpow - (lpow * z)
                        If lpow > LaserMax Then lpow = LaserMax
                        If lpow < LaserMin Then lpow = LaserMin
                    Else
                        If SwapXYToolStripMenuItem.Checked = False Then
                            ba = 1 - ba
                        End If
                        z = ba * (vfrp / 100)
                        ' The feed rises by the same fraction instead and is capped at the rapid
                        ' rate. With vfrp 20, a horizontal segment at feed 500 rises to 600.
                        vfr = vfr + (vfr * z)
                        If vfr > FeedRate2 Then vfr = FeedRate2
                    End If

                End If


            'write to file
                If startx = True And starty = True Then
                    'head is already in start position
                    If (CNCModeZToolStripMenuItem.Checked = False) Then
                        ' In laser mode, every continued segment repeats M03 with its own power
                        ' word, so power can change from one segment to the next without a stop.
                        line = "X" & lx2.ToString("0.###") & " Y" & ly2.ToString("0.###") & " M03 " & szChar.ToString & lpow.ToString & " F" & vfr.ToString
                    Else
                        ' The CNC depth scales with power: ZDepth 3, LaserMax 1000 and lpow 400
                        ' give Z 1.2. This depth move comes before the XY cut.
                        Dim CutDepth As Single = ((ZDepth / LaserMax) * lpow)
                        line = "G01 Z" & CutDepth.ToString("0.###")
                        FileLines.Add(line)
                        line = "G01 X" & lx2.ToString("0.###") & " Y" & ly2.ToString("0.###") & " F" & vfr.ToString
                    End If
                    FileLines.Add(line)
                Else
                    ' A start outside the tolerance is a new path. The head moves to the start at
                    ' LaserMin and the rapid rate, or at Z0 in CNC mode, and then cuts to the end.
                    DXFshapes = DXFshapes + 1
                    'start new line
                    If (CNCModeZToolStripMenuItem.Checked = False) Then
                        line = "X" & lx1.ToString("0.###") & " Y" & ly1.ToString("0.###") & " M03 " & szChar.ToString & LaserMin.ToString & " F" & FeedRate2.ToString
                    Else
                        line = "G01 X" & lx1.ToString("0.###") & " Y" & ly1.ToString("0.###") & " Z0" & " F" & FeedRate2.ToString
                    End If
                    FileLines.Add(line)
                    If (CNCModeZToolStripMenuItem.Checked = False) Then
                        line = "X" & lx2.ToString("0.###") & " Y" & ly2.ToString("0.###") & " M03 " & szChar.ToString & lpow.ToString & " F" & vfr.ToString
                    Else
                        Dim CutDepth As Single = ((ZDepth / LaserMax) * lpow)
                        line = "G01 Z" & CutDepth.ToString("0.###")
                        FileLines.Add(line)
                        line = "G01 X" & lx2.ToString("0.###") & " Y" & ly2.ToString("0.###") & " F" & vfr.ToString
                    End If
                    FileLines.Add(line)
                End If

                ' Only written segments update the head position that the next join test uses.
                npx = lx2       'next start position
                npy = ly2
skip:
            Next


            ' Between passes, the laser is dropped to minimum and switched off, or Z is raised,
            ' and the head returns to the first start. DXFshapes is reset, so the final count
            ' reflects only the last pass.
            If k < repeats Then
                If (CNCModeZToolStripMenuItem.Checked = False) Then
                    line = "M03 " & szChar.ToString & LaserMin.ToString
                    FileLines.Add(line)

                    line = "M05"
                Else
                    line = "G00 Z0"
                    FileLines.Add(line)

                    line = "M05"
                End If

                FileLines.Add(line)

                ' A dwell of mpdelay is added between passes only when mpdelay is positive.
                If mpdelay > 0 Then
                    line = "G04 P" & mpdelay.ToString
                    FileLines.Add(line)
                End If

                lx1 = parse0(0) + xyshift
                ly1 = parse0(1) + xyshift


                If (CNCModeZToolStripMenuItem.Checked = False) Then
                    line = "G01 X" & (lx1).ToString("0.###") & " Y" & (ly1).ToString("0.###") & " M03 " & szChar.ToString & LaserMin.ToString & " F" & FeedRate2.ToString
                Else
                    line = "G01 X" & (lx1).ToString("0.###") & " Y" & (ly1).ToString("0.###") & " Z0" & " F" & FeedRate2.ToString
                End If
                FileLines.Add(line)
                If (CNCModeZToolStripMenuItem.Checked = False) Then
                    line = "M03 " & szChar.ToString & LaserMin.ToString
                Else
                    line = "M03"
                End If
                FileLines.Add(line)

                DXFshapes = 1
                npx = lx1
                npy = ly1

            End If

        Next

        ' The frame is traced only with the shift option on and without sketch matching. Its far
        ' corner includes the shift on both sides: maxx 100 with xyshift 5 puts it at X110.
        If ToolStripMenuItem1.Checked = True And matchdxf2sketch = False Then
            line = "M05"
            FileLines.Add(line)

            If (CNCModeZToolStripMenuItem.Checked = False) Then
                line = "G00 X0 Y0 F" & FeedRate2.ToString
            Else
                line = "G00 X0 Y0 Z0 F" & FeedRate2.ToString
            End If
            FileLines.Add(line)

            ' In laser mode the frame is traced at LaserMax power. In CNC mode M03 is written
            ' first and the tool is then lowered to ZDepth at the vector feed.
            If (CNCModeZToolStripMenuItem.Checked = False) Then
                line = "M03 " & szChar.ToString & LaserMax.ToString
            Else
                line = "M03"
                FileLines.Add(line)

                line = "G01 Z" & ZDepth.ToString("0.###") & " F" & FeedRate3.ToString               'Move to active Z depth
            End If
            FileLines.Add(line)


            '(0,0) (0,max) (max,max) (max,0) (0,0)           

            line = "G01 X" & "0" & " Y" & (maxy + (xyshift * 2)).ToString("0.###") & " F" & FeedRate3.ToString
            FileLines.Add(line)
            line = "G01 X" & (maxx + (xyshift * 2)).ToString("0.###") & " Y" & (maxy + (xyshift * 2)).ToString("0.###") & " F" & FeedRate3.ToString
            FileLines.Add(line)
            line = "G01 X" & (maxx + (xyshift * 2)).ToString("0.###") & " Y" & "0" & " F" & FeedRate3.ToString
            FileLines.Add(line)
            line = "G01 X" & "0" & " Y" & "0" & " F" & FeedRate3.ToString
            FileLines.Add(line)

        End If

        ' At the end, power is set to zero or Z is raised before M05, so the return move below
        ' does not cut.
        If (CNCModeZToolStripMenuItem.Checked = False) Then
            line = "M03 S0"
            FileLines.Add(line)
            line = "M05"
        Else
            line = "G00 Z0"
            FileLines.Add(line)
            line = "M05"
        End If

        FileLines.Add(line)

        ' This uses the same test as the origin setup. Moving to CenterOriginX/Y returns the head
        ' to where it started, and G92X0Y0 makes that spot 0,0 again, as it was before the program
        ' ran.
        If CenterOriginToolStripMenuItem.Checked = True _
            Or (CornerStartPointToolStripMenuItem.Checked = True _
            And (LowerRightToolStripMenuItem.Checked = True _
                Or UpperLeftToolStripMenuItem.Checked = True _
                Or UpperRightToolStripMenuItem.Checked = True)) Then
            line = "G00X" & CenterOriginX.ToString("0.###") & "Y" & CenterOriginY.ToString("0.###")
            FileLines.Add(line)
            line = "G92X0Y0"
            FileLines.Add(line)
        Else
            line = "G00 X0 Y0 F" & FeedRate2.ToString
            FileLines.Add(line)
        End If


        ' SkipM30 suppresses M30 for one generation only, because it is cleared right after.
        If EndProgramM30ToolStripMenuItem.Checked = True And SkipM30 = False Then
            line = "M30"
            FileLines.Add(line)
        End If

        SkipM30 = False

        ' The labels show the extents, the file name, and the segment and shape counts, using
        ' "shape" when DXFshapes is 1.
        ImageLabel.Text = minx.ToString("0.#") & "," & miny.ToString("0.#") & " - " & maxx.ToString("0.#") & "," & maxy.ToString("0.#") & "  (" & IO.Path.GetFileNameWithoutExtension(OpenFileDialog1.FileName) & ")"
        Dim shps As String
        If (DXFshapes > 1) Then
            shps = " shapes"
        Else
            shps = " shape"
        End If
        OutputLabel.Text = DXFPoints.Count.ToString & " segments / " & DXFshapes.ToString & shps

        ToolStripStatusLabel.Text = "Ready"
        Me.Refresh()

    End Sub

    Private Sub ImportPLT()

        ' The preview, the trace state and sketch matching are cleared before a new vector file is
        ' read.
        PBOriginal.BackgroundImage = Nothing
        TraceMode = False
        ImageTraced = False
        matchdxf2sketch = False
        TraceImageToolStripMenuItem.Checked = False
        ToolStripStatusLabel.Text = "Import PLT"
        Me.Refresh()

        Dim proceed As Boolean
        ' With no stored name, the user picks a file, and proceed is set only when the dialog
        ' returns OK. A stored VectorFileName is used without a dialog.
        If VectorFileName = "" Then

            OpenFileDialog1.Filter = "AutoCAD Plotter files|*.plt|All files (*.*)|*.*"
            OpenFileDialog1.FileName = ""
            Dim dres As DialogResult = OpenFileDialog1.ShowDialog()
            If dres = Windows.Forms.DialogResult.OK Then
                proceed = True
            End If

        Else

            OpenFileDialog1.Filter = "AutoCAD Plotter files|*.plt|All files (*.*)|*.*"
            OpenFileDialog1.FileName = VectorFileName
            proceed = True

        End If


        If proceed = True Then
            proceed = False
            ' VectorFileName is cleared, so a preset name is used for a single import. ReadPLTFile
            ' runs only when a file name is set.
            VectorFileName = ""
            If OpenFileDialog1.FileName <> "" Then
                ReadPLTFile()
            End If
        End If

    End Sub

End Class
