' Draws traced outlines and turns the area they enclose into straight hatch segments for a
' sketch-style fill. drawTrace reads each outline string in PolygonS, draws it black on a fresh
' bitmap and red on AdjustedImage, and in pseudo-filled mode joins the outlines into one clip
' region. Scan lines then sweep that region's bounds horizontally, vertically or diagonally, or in
' two passes for cross hatch. Each run found inside becomes a two-point string appended to
' PolygonS after the outlines, so that list is both input and output. Menu items set spacing,
' direction and fill, and the finished bitmap becomes the picture box background and TracedImage.
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports gTraceOutline
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Button

Imports CsPotrace
Imports System.Drawing.Text


Partial Public Class Form1
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Needs AdjustedImage already set and PolygonS holding outline strings. It reads many menu
    ''' check states, Resolution, hatchcustomval and hatchBackslash, and it writes ImageTraced,
    ''' genHatch, TracedImage and the picture box images. The hatch segments it adds stay in
    ''' PolygonS, so a later call would read them as outlines too.
    ''' </summary>
    Private Sub drawTrace()
        ' With no outlines nothing is drawn and ImageTraced keeps its old value.
        If PolygonS.Count < 1 Then Exit Sub
        ImageTraced = True
        ' Same size as AdjustedImage, so outline coordinates land on the same pixels on both
        ' surfaces.
        Dim travBitmap As Bitmap = New Bitmap(AdjustedImage.Width, AdjustedImage.Height)
        Dim traceOutline As gTraceOutline.gTraceOutline = New gTraceOutline.gTraceOutline

        ' traceg draws the black outlines and the hatch onto the new bitmap, and toImageg draws
        ' the red outlines onto AdjustedImage. Both are disposed at the end.
        Dim traceg As Graphics = Graphics.FromImage(travBitmap)
        Dim toImageg As Graphics = Graphics.FromImage(AdjustedImage)
        Dim gpath As Drawing2D.GraphicsPath = Nothing
        Dim PolyOut As String = ""
        Dim polyIndex, totalPoly As Integer

        ' totalPoly is the last outline index, taken before any hatch segment is added. The final
        ' drawing loop starts just past it so that it reaches only the new segments.
        totalPoly = PolygonS.Count - 1
        polyIndex = totalPoly

        Dim ppts() As System.Drawing.Point

        ' Created even when no hatching happens, so the Dispose at the end always has an object.
        gpath = New GraphicsPath

        For index = 0 To totalPoly
            ppts = traceOutline.StringOutline2Polygon(PolygonS(index))

            ' An outline that yields no points is neither drawn nor added to the fill region.
            If IsNothing(ppts) Then Continue For

            ' A zero-width pen draws a one-pixel line whatever the Graphics transform is.
            Using outlinepen As Pen = New Pen(Color.FromArgb(255, Color.Black), 0)
                traceg.DrawPolygon(outlinepen, ppts)
                If SketchPseudoFilledToolStripMenuItem.Checked = True Then
                    ' Outlines are collected for the fill only in pseudo-filled mode with
                    ' TraceMode off. Otherwise gpath stays empty and no hatching runs.
                    If TraceMode = False Then
                        ' Every outline goes into one path. Under the path's default alternate
                        ' fill mode, an outline nested inside another becomes a hole in the clip
                        ' region, so the hatching skips it.
                        gpath.AddPolygon(ppts)
                    End If

                End If
            End Using
            Using newpen As Pen = New Pen(Color.FromArgb(255, Color.Red), 2)
                ' The red outline is painted into AdjustedImage itself, so that image is changed
                ' in place and later shown as the picture box Image.
                toImageg.DrawPolygon(newpen, ppts)
            End Using
        Next

        If SketchPseudoFilledToolStripMenuItem.Checked = True Then
            If TraceMode = False Then
                ' genHatch is set True just before the scans, so each pass below takes the
                ' sampling path that clips lines to the shape.
                genHatch = True
                Dim pathBounds As RectangleF = gpath.GetBounds
                ' left and top are moved 0.1 outward, so the first sample of a scan lies just
                ' beyond the bounds. ymax holds the top edge and ymin the bottom, which are the
                ' smaller and larger Y in image coordinates, and every formula below uses them
                ' that way.
                Dim left As Single = pathBounds.Left - 0.1
                Dim ymax As Single = pathBounds.Top - 0.1
                Dim right As Single = pathBounds.Right
                Dim ymin As Single = pathBounds.Bottom
                ' Spacing is 1 / Resolution, halved for narrow, doubled for wide, or scaled by
                ' hatchcustomval. Example: Resolution 10 gives 0.1, narrow gives 0.05, wide 0.2,
                ' and custom with hatchcustomval 3 gives 0.3. The checks run in order, so if
                ' several are checked the last one wins, with custom over wide over narrow.
                ' Spacing must be above zero for the line counts below to be finite.
                Dim hlperInch As Single = 1 / Resolution
                Dim spcInch As Single = hlperInch

                If NarrowSpacingToolStripMenuItem.Checked = True Then
                    spcInch = hlperInch / 2
                End If

                If WideSpacingToolStripMenuItem.Checked = True Then
                    spcInch = hlperInch * 2
                End If

                If CustomSpacingToolStripMenuItem.Checked = True Then
                    spcInch = hatchcustomval * hlperInch
                End If

                ' filledcheck

                ' The Graphics keeps its own copy of the clip, so the region is released at once.
                Using clipRegion As New Region(gpath)
                    ' With this clip set, traceg.IsVisible answers whether a point lies inside the
                    ' combined outlines. Every scan below relies on that test.
                    traceg.Clip = clipRegion
                End Using
                ' Filled mode paints the whole clip region aqua. Hatch segments are still computed
                ' and added to PolygonS, but only the unfilled mode draws them onto the bitmap.
                If FilledcheckToolStripMenuItem.Checked = True Then
                    Using FillBrush As SolidBrush = New SolidBrush(Color.Aqua)
                        traceg.FillRegion(FillBrush, traceg.Clip)
                    End Using

                End If
                ' hatchLineCount is the number of hatch lines. The Single result is rounded to Integer on
                ' assignment; 0 means the loop below does not run.
                Dim hatchLineCount As Integer = 0
                ' The horizontal count is height / spacing and the vertical count is width /
                ' spacing. Diagonal and cross (X) divide height plus width by twice the spacing,
                ' because each diagonal pass steps its intercept across H + W. Example: H 100, W
                ' 60 and spacing 1 give 80 diagonal lines. Cross (+) starts with the horizontal
                ' count, and its vertical count is set before the second pass.
                If VerticalLinesToolStripMenuItem.Checked = False AndAlso CrossHatchToolStripMenuItem.Checked = False AndAlso DiagonalLinesToolStripMenuItem.Checked = False Then
                    hatchLineCount = pathBounds.Height / spcInch
                ElseIf VerticalLinesToolStripMenuItem.Checked = True Then
                    hatchLineCount = pathBounds.Width / spcInch
                ElseIf DiagonalLinesToolStripMenuItem.Checked = True Then
                    hatchLineCount = (pathBounds.Height + pathBounds.Width) / (spcInch * 2)
                ElseIf CrossHatchToolStripMenuItem.Text = "Cross Hatch (X)" Then
                    hatchLineCount = (pathBounds.Height + pathBounds.Width) / (spcInch * 2)
                Else
                    hatchLineCount = pathBounds.Height / spcInch
                End If

                ' Run state shared by every scan. tstRay is True while inside a run, runStart holds
                ' the run's first sample and highBorder its latest one. -999999 means "not set".
                Dim tstRay As Boolean = True
                Dim trX As Single
                Dim runStart As Single = trX
                Dim highBorder As Single = -999999
                Dim scanStep As Single = 1.0
                ' Counts the lines in the current pass. Odd values scan forward and even values
                ' backward, so neighbouring lines run in opposite directions and each emitted
                ' segment starts at the end the scan reached first.
                Dim index As Decimal = 0

                Dim tpDX, tpDYs, tpDY As Single

                ' A count of 0 or less skips the first pass entirely.
                For tr = 1 To hatchLineCount
                    index += 1
                    ' Horizontal lines are drawn when no direction item is checked, or as the
                    ' first half of cross (+). Cross (X) falls through to the diagonal branch, and
                    ' the vertical branch sits between the two.
                    If ((VerticalLinesToolStripMenuItem.Checked = False) AndAlso (DiagonalLinesToolStripMenuItem.Checked = False) AndAlso (CrossHatchToolStripMenuItem.Checked = False)) Or (CrossHatchToolStripMenuItem.Checked = True AndAlso CrossHatchToolStripMenuItem.Text = "Cross Hatch (+)") Then
                        ' Offset from the top edge. Example: height 50 with hatchLineCount 500 puts lines at
                        ' 0.1, 0.2, … 50.
                        tpDYs = pathBounds.Height / (hatchLineCount) * tr
                        ' Both ends share one Y, so the line is horizontal. tr starts at 1, so the
                        ' first row is one spacing below ymax, and the last row is at ymax plus
                        ' the height, 0.1 above the bottom edge.
                        tpDY = pathBounds.Height / (hatchLineCount) * tr
                        trX = left

                        tpDX = right
                        If genHatch Then
                            ' tstRay starts False for each scan, so the first inside sample opens
                            ' a new run.
                            tstRay = False
                            runStart = -999999
                            highBorder = -999999
                            If index Mod 2 <> 0 Then
                                trX = left
                                tpDX = right
                                scanStep = 1
                            Else
                                trX = right
                                tpDX = left
                                scanStep = -1
                            End If

                            ' Samples every 1 unit along the row. The Single loop with step -1
                            ' walks from right back to left.
                            For scanX As Single = trX To tpDX Step scanStep
                                ' The row's Y is ymax plus the offset. Both ends use the same
                                ' value here.
                                If traceg.IsVisible(scanX, (ymax + tpDYs)) Then
                                    If Not tstRay Then
                                        ' runStart keeps the run's first inside sample, and
                                        ' highBorder then follows each later one.
                                        runStart = scanX
                                        tstRay = True
                                    Else
                                        highBorder = scanX
                                    End If
                                Else
                                    ' A run ends at the first outside sample. It is emitted only
                                    ' if it saw a second inside sample, since highBorder stays
                                    ' negative otherwise. This test also drops any run whose last
                                    ' sample has a coordinate below zero.
                                    If (tstRay And highBorder >= 0) Then
                                        Dim ps1 As PointF = New PointF(runStart, (ymax + tpDYs))
                                        ' Built through Point, so highBorder and the Y are rounded
                                        ' to integers before widening to PointF. The "0" format
                                        ' rounds ps1 as well, so both ends are written as whole
                                        ' numbers.
                                        Dim ps2 As PointF = New Point(highBorder, (ymax + tpDY))
                                        ' Each record holds four X,Y pairs. Only the first two are
                                        ' real ends and the rest are zero, and the final drawing
                                        ' loop reads just ppts(0) and ppts(1).
                                        PolyOut = ps1.X.ToString("0") + "," + ps1.Y.ToString("0") + ";" + ps2.X.ToString("0") + "," + ps2.Y.ToString("0") + ";0,0;0,0;"
                                        PolygonS.Add(PolyOut)
                                    End If
                                    ' An outside sample closes the run and clears highBorder, so a
                                    ' stale end never joins the next run.
                                    tstRay = False
                                    highBorder = -999999
                                End If
                            Next
                            ' Closes a run that is still inside the shape when the scan reaches
                            ' its end; a single-sample run is dropped here too, as it has no end.
                            If tstRay And highBorder >= 0 Then
                                Dim ps1 As PointF = New PointF(runStart, (ymax + tpDYs))
                                Dim ps2 As PointF = New Point(highBorder, (ymax + tpDY))
                                PolyOut = ps1.X.ToString("0") + "," + ps1.Y.ToString("0") + ";" + ps2.X.ToString("0") + "," + ps2.Y.ToString("0") + ";0,0;0,0;"
                                PolygonS.Add(PolyOut)
                            End If

                        Else
                            ' Without sampling, the whole width of the bounds is emitted as one
                            ' line.
                            Dim ps1 As PointF = New PointF(trX, (ymax + tpDYs))
                            Dim ps2 As PointF = New Point(tpDX, (ymax + tpDY))
                            PolyOut = ps1.X.ToString("0") + "," + ps1.Y.ToString("0") + ";" + ps2.X.ToString("0") + "," + ps2.Y.ToString("0") + ";0,0;0,0;"
                            PolygonS.Add(PolyOut)
                        End If

                    ElseIf VerticalLinesToolStripMenuItem.Checked = True Then
                        ' Vertical lines. trX and tpDX are offsets from left, and in this branch
                        ' runStart and highBorder hold Y values, not X.
                        trX = pathBounds.Width / (hatchLineCount) * tr
                        tpDX = pathBounds.Width / (hatchLineCount) * tr
                        ' tpDYs and tpDY are reused here as the scan's start and end Y.
                        tpDYs = ymax
                        tpDY = ymin

                        If genHatch Then
                            tstRay = False
                            runStart = -999999
                            highBorder = -999999
                            If index Mod 2 <> 0 Then
                                tpDYs = ymax
                                tpDY = ymin
                                scanStep = 1
                            Else
                                tpDYs = ymin
                                tpDY = ymax
                                scanStep = -1
                            End If

                            ' Walks top to bottom on odd lines and bottom to top on even ones, at
                            ' 1-unit steps.
                            For scanY As Single = tpDYs To tpDY Step scanStep
                                ' X is left plus the offset. left sits 0.1 before the bounds, so
                                ' the last column falls 0.1 inside the right edge.
                                If traceg.IsVisible((left + trX), scanY) Then
                                    If Not tstRay Then
                                        runStart = scanY
                                        tstRay = True
                                    Else
                                        highBorder = scanY
                                    End If
                                Else
                                    If (tstRay And highBorder >= 0) Then
                                        ' X is fixed for the whole line, while runStart and
                                        ' highBorder give the segment's two Y ends.
                                        Dim ps1 As PointF = New PointF(left + trX, runStart)
                                        Dim ps2 As PointF = New Point((left + tpDX), highBorder)
                                        PolyOut = ps1.X.ToString("0") + "," + ps1.Y.ToString("0") + ";" + ps2.X.ToString("0") + "," + ps2.Y.ToString("0") + ";0,0;0,0;"
                                        PolygonS.Add(PolyOut)
                                    End If
                                    tstRay = False
                                    highBorder = -999999
                                End If
                            Next
                            ' Closes a run that is still inside at the bottom or top of the
                            ' column.
                            If tstRay And highBorder >= 0 Then
                                Dim ps1 As PointF = New PointF(left + trX, runStart)
                                Dim ps2 As PointF = New Point((left + tpDX), highBorder)
                                PolyOut = ps1.X.ToString("0") + "," + ps1.Y.ToString("0") + ";" + ps2.X.ToString("0") + "," + ps2.Y.ToString("0") + ";0,0;0,0;"
                                PolygonS.Add(PolyOut)
                            End If

                        Else
                            Dim ps1 As PointF = New PointF(left + trX, tpDYs)
                            Dim ps2 As PointF = New Point((left + tpDX), tpDY)
                            PolyOut = ps1.X.ToString("0") + "," + ps1.Y.ToString("0") + ";" + ps2.X.ToString("0") + "," + ps2.Y.ToString("0") + ";0,0;0,0;"
                            PolygonS.Add(PolyOut)
                        End If


                    Else
                        ' tpDYs is the line's intercept, stepping by (H + W) / hatchLineCount, which is two
                        ' spacings. Example: H 100, W 60, hatchLineCount 160 gives a step of 1, about 0.71
                        ' measured across the 45° lines.
                        tpDYs = ((pathBounds.Height + pathBounds.Width) / (hatchLineCount) * tr)
                        ' tpDY shifts the intercept by the width. The slope -1 line then starts at
                        ' the bottom-right corner when tpDYs is small and reaches the top-left
                        ' corner at tpDYs = H + W. Example: left 9.9, ymin 120, right 70 and tpDYs
                        ' 80 give tpDY 20, so y = 109.9 - x, running from (9.9, 100) to (70,
                        ' 39.9).
                        tpDY = tpDYs - pathBounds.Width
                        trX = left

                        tpDX = right
                        If genHatch Then
                            tstRay = False
                            runStart = -999999
                            highBorder = -999999
                            ' Alternates direction as the other passes do. The scan covers the
                            ' whole X range and relies on the Y tests below to skip samples that
                            ' fall off the bounds.
                            If index Mod 2 <> 0 Then
                                trX = left
                                tpDX = right
                                scanStep = 1
                            Else
                                trX = right
                                tpDX = left
                                scanStep = -1

                            End If
                            Dim scanOffset As Single = 0
                            For scanX As Single = trX To tpDX Step scanStep

                                scanOffset = scanX - trX
                                ' With hatchBackslash False the line is y = ymin + left - tpDY - x
                                ' (slope -1). With True it is y = ymin - left - tpDYs + x (slope
                                ' +1). Samples whose Y falls outside the bounds are skipped
                                ' without touching the run state.
                                If (hatchBackslash = False) Then
                                    If ymin + left - (tpDY + scanX) < ymax Then
                                        Continue For
                                    End If
                                    ' The empty Then branch means the sample is within the bounds,
                                    ' so processing goes on.
                                    If (ymin + left - (tpDY + scanX)) <= ymin Then

                                    Else
                                        Continue For
                                    End If
                                Else
                                    ' This line starts at the bottom-left corner for small tpDYs
                                    ' and ends at the top-right corner when tpDYs reaches H + W.
                                    If (ymin - left - (tpDYs - scanX)) < ymax Then
                                        Continue For
                                    End If
                                    If (ymin - left - (tpDYs - scanX)) <= ymin Then

                                    Else
                                        Continue For
                                    End If
                                End If
                                Dim sampleInside As Boolean = False
                                Dim nextInside As Boolean = False
                                Dim prevInside As Boolean = False

                                Dim blnVisible As Boolean = False
                                If hatchBackslash = False Then
                                    ' Besides the sample itself, the points one step forward and
                                    ' one step back along the same diagonal are tested.
                                    sampleInside = traceg.IsVisible(scanX, ymin + left - (tpDY + scanX))
                                    nextInside = traceg.IsVisible(scanX + 1, ymin + left - (tpDY + scanX + 1))
                                    prevInside = traceg.IsVisible(scanX - 1, ymin + left - (tpDY + scanX - 1))


                                    ' In VB, True converts to -1, so the sum is 0 only when all
                                    ' three tests are False. A sample therefore counts as inside
                                    ' when it or either neighbour is inside. That lengthens each
                                    ' run by one step at both ends and bridges gaps of up to two
                                    ' samples.
                                    If (sampleInside + nextInside + prevInside = 0) Then
                                        blnVisible = False
                                    Else
                                        blnVisible = True
                                    End If
                                Else
                                    sampleInside = traceg.IsVisible(scanX, ymin - left - (tpDYs - scanX))
                                    ' The ±1 inside the formula matches the ±1 in X, so these
                                    ' neighbours stay on the same slope +1 line.
                                    nextInside = traceg.IsVisible(scanX + 1, ymin - left - (tpDYs - scanX - 1))
                                    prevInside = traceg.IsVisible(scanX - 1, ymin - left - (tpDYs - scanX + 1))


                                    If (sampleInside + nextInside + prevInside = 0) Then
                                        blnVisible = False
                                    Else
                                        blnVisible = True
                                    End If
                                End If


                                ' Same run logic as the straight scans, with runStart and
                                ' highBorder holding X values.
                                If blnVisible Then

                                    If Not tstRay Then
                                        runStart = scanX
                                        tstRay = True
                                    Else
                                        highBorder = scanX
                                    End If
                                Else
                                    If (tstRay And highBorder >= 0) Then

                                        If hatchBackslash = False Then
                                            ' The Y of each end is recomputed from the same line
                                            ' equation, so both ends lie on the diagonal.
                                            Dim ps1 As PointF = New PointF(runStart, ymin + left - (tpDY + runStart))

                                            Dim ps2 As PointF = New Point(highBorder, ymin + left - (tpDY + highBorder))
                                            PolyOut = ps1.X.ToString("0") + "," + ps1.Y.ToString("0") + ";" + ps2.X.ToString("0") + "," + ps2.Y.ToString("0") + ";0,0;0,0;"
                                            PolygonS.Add(PolyOut)
                                        Else
                                            ' Ends follow the slope +1 equation, which uses tpDYs.
                                            Dim ps1 As PointF = New PointF(runStart, ymin - left - (tpDYs - runStart))

                                            Dim ps2 As PointF = New Point(highBorder, ymin - left - (tpDYs - highBorder))
                                            PolyOut = ps1.X.ToString("0") + "," + ps1.Y.ToString("0") + ";" + ps2.X.ToString("0") + "," + ps2.Y.ToString("0") + ";0,0;0,0;"
                                            PolygonS.Add(PolyOut)
                                        End If
                                    End If
                                    tstRay = False
                                    highBorder = -999999
                                End If
                            Next
                            ' Closes a run still open when the scan leaves the X range, as the
                            ' straight scans do.
                            If tstRay And highBorder >= 0 Then

                                If hatchBackslash = False Then
                                    Dim ps1 As PointF = New PointF(runStart, ymin + left - (tpDY + runStart))
                                    Dim ps2 As PointF = New Point(highBorder, ymin + left - (tpDY + highBorder))
                                    PolyOut = ps1.X.ToString("0") + "," + ps1.Y.ToString("0") + ";" + ps2.X.ToString("0") + "," + ps2.Y.ToString("0") + ";0,0;0,0;"
                                    PolygonS.Add(PolyOut)
                                Else
                                    Dim ps1 As PointF = New PointF(runStart, ymin - left - (tpDYs - runStart))
                                    Dim ps2 As PointF = New Point(highBorder, ymin - left - (tpDYs - highBorder))
                                    PolyOut = ps1.X.ToString("0") + "," + ps1.Y.ToString("0") + ";" + ps2.X.ToString("0") + "," + ps2.Y.ToString("0") + ";0,0;0,0;"
                                    PolygonS.Add(PolyOut)
                                End If

                            End If
                        Else
                            ' Without sampling, the line is emitted from trX to tpDX even where
                            ' its Y lies outside the bounds.
                            If hatchBackslash = False Then
                                Dim ps1 As PointF = New PointF(trX, ymin + left - (tpDY + trX))
                                Dim ps2 As PointF = New Point(tpDX, ymin + left - (tpDY + tpDX))
                                PolyOut = ps1.X.ToString("0") + "," + ps1.Y.ToString("0") + ";" + ps2.X.ToString("0") + "," + ps2.Y.ToString("0") + ";0,0;0,0;"
                                PolygonS.Add(PolyOut)
                            Else
                                Dim ps1 As PointF = New PointF(trX, ymin - left - (tpDYs - trX))
                                Dim ps2 As PointF = New Point(tpDX, ymin - left - (tpDYs - tpDX))
                                PolyOut = ps1.X.ToString("0") + "," + ps1.Y.ToString("0") + ";" + ps2.X.ToString("0") + "," + ps2.Y.ToString("0") + ";0,0;0,0;"
                                PolygonS.Add(PolyOut)
                            End If

                        End If
                    End If
                Next

                ' Cross hatch adds a second pass over the same clip.
                If CrossHatchToolStripMenuItem.Checked = True Then
                    If CrossHatchToolStripMenuItem.Text = "Cross Hatch (+)" Then
                        ' For (+) the second pass is vertical, so the count switches to width /
                        ' spacing. For (X) it keeps the diagonal count.
                        hatchLineCount = pathBounds.Width / spcInch

                    End If

                    ' Run state and index are reset, so the second pass again starts its first
                    ' line in the forward direction.
                    tstRay = True

                    runStart = trX
                    highBorder = -999999
                    index = 0


                    ' A count of 0 or less skips the second pass.
                    For tr As Integer = 1 To hatchLineCount
                        index += 1
                        If CrossHatchToolStripMenuItem.Text = "Cross Hatch (+)" Then
                            ' Same vertical scan as the first pass, with each line offset from
                            ' left by one more spacing.
                            trX = pathBounds.Width / (hatchLineCount) * tr
                            tpDX = pathBounds.Width / (hatchLineCount) * tr
                            tpDYs = ymax
                            tpDY = ymin

                            If genHatch Then
                                tstRay = False
                                runStart = -999999
                                highBorder = -999999
                                ' Odd lines scan downward and even lines upward, counting from the
                                ' reset index.
                                If index Mod 2 <> 0 Then
                                    tpDYs = ymax
                                    tpDY = ymin
                                    scanStep = 1
                                Else
                                    tpDYs = ymin
                                    tpDY = ymax
                                    scanStep = -1
                                End If

                                For scanY As Single = tpDYs To tpDY Step scanStep
                                    If traceg.IsVisible((left + trX), scanY) Then
                                        If Not tstRay Then
                                            runStart = scanY
                                            tstRay = True
                                        Else
                                            highBorder = scanY
                                        End If
                                    Else
                                        If (tstRay And highBorder >= 0) Then
                                            Dim ps1 As PointF = New PointF(left + trX, runStart)
                                            Dim ps2 As PointF = New Point((left + tpDX), highBorder)
                                            PolyOut = ps1.X.ToString("0") + "," + ps1.Y.ToString("0") + ";" + ps2.X.ToString("0") + "," + ps2.Y.ToString("0") + ";0,0;0,0;"
                                            PolygonS.Add(PolyOut)
                                        End If
                                        tstRay = False
                                        highBorder = -999999
                                    End If
                                Next
                                If tstRay And highBorder >= 0 Then
                                    Dim ps1 As PointF = New PointF(left + trX, runStart)
                                    Dim ps2 As PointF = New Point((left + tpDX), highBorder)
                                    PolyOut = ps1.X.ToString("0") + "," + ps1.Y.ToString("0") + ";" + ps2.X.ToString("0") + "," + ps2.Y.ToString("0") + ";0,0;0,0;"
                                    PolygonS.Add(PolyOut)
                                End If

                            Else
                                Dim ps1 As PointF = New PointF(left + trX, tpDYs)
                                Dim ps2 As PointF = New Point((left + tpDX), tpDY)
                                PolyOut = ps1.X.ToString("0") + "," + ps1.Y.ToString("0") + ";" + ps2.X.ToString("0") + "," + ps2.Y.ToString("0") + ";0,0;0,0;"
                                PolygonS.Add(PolyOut)
                            End If
                        Else
                            ' Intercepts step exactly as in the first diagonal pass.
                            tpDYs = ((pathBounds.Height + pathBounds.Width) / (hatchLineCount) * tr)
                            tpDY = tpDYs - pathBounds.Width
                            trX = left
                            tpDX = right

                            If genHatch Then
                                tstRay = False
                                runStart = -999999
                                highBorder = -999999
                                If index Mod 2 <> 0 Then
                                    trX = left
                                    tpDX = right
                                    scanStep = 1
                                Else
                                    trX = right
                                    tpDX = left
                                    scanStep = -1

                                End If
                                Dim scanOffset As Single = 0
                                For scanX As Single = trX To tpDX Step scanStep

                                    scanOffset = scanX - trX
                                    ' The hatchBackslash tests are swapped from the first pass, so this
                                    ' pass runs the other diagonal direction and the two together
                                    ' form the X.
                                    If (hatchBackslash = True) Then
                                        If ymin + left - (tpDY + scanX) < ymax Then
                                            Continue For
                                        End If
                                        If (ymin + left - (tpDY + scanX)) <= ymin Then

                                        Else
                                            Continue For
                                        End If
                                    Else
                                        If (ymin - left - (tpDYs - scanX)) < ymax Then
                                            Continue For
                                        End If
                                        If (ymin - left - (tpDYs - scanX)) <= ymin Then

                                        Else
                                            Continue For
                                        End If
                                    End If
                                    Dim sampleInside As Boolean = False
                                    Dim nextInside As Boolean = False
                                    Dim prevInside As Boolean = False

                                    Dim blnVisible As Boolean = False
                                    ' Uses the line equation that the first pass did not use,
                                    ' chosen by the swapped hatchBackslash test.
                                    If hatchBackslash = True Then
                                        sampleInside = traceg.IsVisible(scanX, ymin + left - (tpDY + scanX))
                                        nextInside = traceg.IsVisible(scanX + 1, ymin + left - (tpDY + scanX + 1))
                                        prevInside = traceg.IsVisible(scanX - 1, ymin + left - (tpDY + scanX - 1))


                                        ' Same three-sample test as the first diagonal pass, with
                                        ' the same widening and gap bridging.
                                        If (sampleInside + nextInside + prevInside = 0) Then
                                            blnVisible = False
                                        Else
                                            blnVisible = True
                                        End If
                                    Else
                                        sampleInside = traceg.IsVisible(scanX, ymin - left - (tpDYs - scanX))
                                        nextInside = traceg.IsVisible(scanX + 1, ymin - left - (tpDYs - scanX - 1))
                                        prevInside = traceg.IsVisible(scanX - 1, ymin - left - (tpDYs - scanX + 1))


                                        If (sampleInside + nextInside + prevInside = 0) Then
                                            blnVisible = False
                                        Else
                                            blnVisible = True
                                        End If
                                    End If


                                    If blnVisible Then

                                        If Not tstRay Then
                                            runStart = scanX
                                            tstRay = True
                                        Else
                                            highBorder = scanX
                                        End If
                                    Else
                                        If (tstRay And highBorder >= 0) Then

                                            If hatchBackslash = True Then
                                                Dim ps1 As PointF = New PointF(runStart, ymin + left - (tpDY + runStart))

                                                Dim ps2 As PointF = New Point(highBorder, ymin + left - (tpDY + highBorder))
                                                PolyOut = ps1.X.ToString("0") + "," + ps1.Y.ToString("0") + ";" + ps2.X.ToString("0") + "," + ps2.Y.ToString("0") + ";0,0;0,0;"
                                                PolygonS.Add(PolyOut)
                                            Else
                                                Dim ps1 As PointF = New PointF(runStart, ymin - left - (tpDYs - runStart))

                                                Dim ps2 As PointF = New Point(highBorder, ymin - left - (tpDYs - highBorder))
                                                PolyOut = ps1.X.ToString("0") + "," + ps1.Y.ToString("0") + ";" + ps2.X.ToString("0") + "," + ps2.Y.ToString("0") + ";0,0;0,0;"
                                                PolygonS.Add(PolyOut)
                                            End If
                                        End If
                                        tstRay = False
                                        highBorder = -999999
                                    End If
                                Next
                                ' Closes a run still open at the end of the X range.
                                If tstRay And highBorder >= 0 Then

                                    If hatchBackslash = True Then
                                        Dim ps1 As PointF = New PointF(runStart, ymin + left - (tpDY + runStart))
                                        Dim ps2 As PointF = New Point(highBorder, ymin + left - (tpDY + highBorder))
                                        PolyOut = ps1.X.ToString("0") + "," + ps1.Y.ToString("0") + ";" + ps2.X.ToString("0") + "," + ps2.Y.ToString("0") + ";0,0;0,0;"
                                        PolygonS.Add(PolyOut)
                                    Else
                                        Dim ps1 As PointF = New PointF(runStart, ymin - left - (tpDYs - runStart))
                                        Dim ps2 As PointF = New Point(highBorder, ymin - left - (tpDYs - highBorder))
                                        PolyOut = ps1.X.ToString("0") + "," + ps1.Y.ToString("0") + ";" + ps2.X.ToString("0") + "," + ps2.Y.ToString("0") + ";0,0;0,0;"
                                        PolygonS.Add(PolyOut)
                                    End If

                                End If
                            Else
                                ' Fallback without sampling, mirrored from the first pass with
                                ' hatchBackslash inverted.
                                If hatchBackslash = True Then
                                    Dim ps1 As PointF = New PointF(trX, ymin + left - (tpDY + trX))
                                    Dim ps2 As PointF = New Point(tpDX, ymin + left - (tpDY + tpDX))
                                    PolyOut = ps1.X.ToString("0") + "," + ps1.Y.ToString("0") + ";" + ps2.X.ToString("0") + "," + ps2.Y.ToString("0") + ";0,0;0,0;"
                                    PolygonS.Add(PolyOut)
                                Else
                                    Dim ps1 As PointF = New PointF(trX, ymin - left - (tpDYs - trX))
                                    Dim ps2 As PointF = New Point(tpDX, ymin - left - (tpDYs - tpDX))
                                    PolyOut = ps1.X.ToString("0") + "," + ps1.Y.ToString("0") + ";" + ps2.X.ToString("0") + "," + ps2.Y.ToString("0") + ";0,0;0,0;"
                                    PolygonS.Add(PolyOut)
                                End If

                            End If

                        End If

                    Next
                End If

                ' Segments are drawn onto the bitmap only when the filled option is off.
                If FilledcheckToolStripMenuItem.Checked = False Then
                    ' The clip is removed so that segments, including the ends widened by the
                    ' diagonal test, are drawn at full length.
                    traceg.ResetClip()

                    Using greypen As Pen = New Pen(Color.FromArgb(255, Color.Black), 0)
                        ' Starts just past the original outlines, so only the segments added by
                        ' this call are drawn. If none were added, the loop is empty.
                        For j = (totalPoly + 1) To PolygonS.Count - 1
                            ppts = traceOutline.StringOutline2Polygon(PolygonS(j))
                            ' Only the first two points are real, so the zero pairs in each record
                            ' are not drawn.
                            traceg.DrawLine(greypen, ppts(0), ppts(1))
                        Next

                    End Using

                End If

            End If
        End If

        ' travBitmap is not disposed here because it stays in use as the background and as
        ' TracedImage.
        traceg.Dispose()
        toImageg.Dispose()
        gpath.Dispose()

        ' Layout None keeps the bitmap at its pixel size at the top-left, which matches the
        ' outline coordinates. AdjustedImage, now carrying the red outlines, is shown as the Image
        ' above it.
        PBOriginal.BackgroundImage = travBitmap
        PBOriginal.BackgroundImageLayout = ImageLayout.None
        PBOriginal.Image = AdjustedImage

        ' TracedImage refers to the same Bitmap as the background image.
        TracedImage = travBitmap

    End Sub
End Class
