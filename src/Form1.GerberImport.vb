' Turns a Gerber photoplot file into a raster image by walking its lines three times. A pass over
' the % header lines gathers the number format, units, polarity and any embedded apertures; a pass
' over the drawing commands finds the bounding box; and a third pass draws lines, flashes and
' filled regions onto a bitmap. Without embedded apertures, a separate .APT aperture list beside
' the file is read instead, and both sources sit in ApertureFile as lines shaped "D<n> <type> <x>
' <y>", so one lookup serves both. The header pass writes the units and precision into the Gerber
' menu items, and the later passes read them back. An optional drill file then punches holes in
' the background colour, and the bitmaps are flipped vertically and handed to the form's image
' state.
Imports System.IO
Imports CsPotrace
Imports System.Drawing.Imaging

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows its own dialogs and message boxes. Any exception while parsing or drawing, such as a
    ''' %ADD line with no comma that makes aperturetemp(1) fail, ends in the single "Invalid
    ''' format." message.
    ''' </summary>
    Private Sub ImportGBR()

        ' D number of the current aperture. It stays 0 until a D10 or higher code appears, and
        ' aperture lookups only run for values of 10 and up.
        Dim apermode As Integer = 0
        Dim extendedformat As Boolean = False
        ' 1 makes flashes rectangles and 0 makes them ellipses. It is set from the aperture type
        ' word in the drawing pass.
        Dim rectmode As Integer = 1
        Dim aperx As Single = 1
        Dim apery As Single = 1
        ' True when the current aperture has zero size. If SkipBlankAperture is checked, draws
        ' with such an aperture are skipped.
        Dim need_jog As Boolean = False
        ' Current D01/D02/D03 mode. It starts at 2 so coordinates before any D code only move the
        ' pen.
        Dim interpolateD As Integer = 2
        ' Pen position in whole pixels. Assigning the Single coordinates rounds them to the
        ' nearest integer.
        Dim TempX As Integer = 0
        Dim TempY As Integer = 0
        Dim lpc As Boolean = False
        Dim DialogOk As Boolean
        Dim AD As Integer
        Dim apernum As Integer
        Dim apertureline As String
        Dim templist As New List(Of String)
        ' Index of the first line after the leading run of % lines. The bounding and drawing
        ' passes start here.
        Dim cmdstart As Integer = 0
        ' Vertices of the G36 region being collected, already in pixels.
        Dim closedpath As New List(Of PointF)
        Dim isclosed As Boolean = False
        Dim TempFloat1 As Single
        Dim TempFloat2 As Single
        Dim TempX1 As Single
        Dim TempY1 As Single
        Dim DrillDiameter As Single
        ' Size of one file integer unit in file units, such as 0.0001 for four decimal digits.
        Dim decimalscale As Single
        Dim unitscale As Single
        Dim ipos As Integer
        Dim ipos1 As Integer
        Dim cpos As Integer
        Dim gpos As Integer
        Dim GCode As Integer
        Dim ImageHeight As Integer
        Dim ImageWidth As Integer
        Dim ApertureFile() As String
        Dim GraphicsContext As Graphics

        ' The bounds start at opposite extremes, so the first coordinate seen replaces each one.
        maxx = -1.0E+10F
        maxy = -1.0E+10F
        minx = 1.0E+10F
        miny = 1.0E+10F
        ' Clears the other import modes so the Gerber image starts from a plain raster state.
        VectorMode = False
        SketchMode = False
        ImageTraced = False
        matchdxf2sketch = False
        PBOriginal.BackgroundImage = Nothing
        TraceMode = False
        TraceImageToolStripMenuItem.Checked = False
        ToolStripStatusLabel.Text = "Import GBR"
        Me.Refresh()

        If FileLines IsNot Nothing Then FileLines.Clear()
        LinesGenerated = False

        ' The filter matches any extension, because Gerber files carry many different ones.
        OpenFileDialog1.Filter = "Gerber (RS-274-D/X)|*.*"
        OpenFileDialog1.FileName = ""
        Dim result As Windows.Forms.DialogResult = Me.OpenFileDialog1.ShowDialog()
        If result = Windows.Forms.DialogResult.OK Then
            DialogOk = True
        End If

        If OpenFileDialog1.FileName = "" Then Exit Sub

        If DialogOk = False Then Exit Sub

        Dim GerberLines() As String

        Try

            ' The whole file is read into memory once, and all three passes index this array.
            GerberLines = System.IO.File.ReadAllLines(OpenFileDialog1.FileName)

            templist.Clear()

            If GerberLines.Length < 1 Then Exit Sub
            For linecount As Integer = 0 To GerberLines.Length - 1
                ' Only % lines are examined in this pass; other lines are left for the later
                ' passes.
                If Strings.Left(GerberLines(linecount), 1) = "%" Then
                    If Not extendedformat Then
                        GBRMetricUnitsToolStripMenuItem.Checked = False
                    End If
                    ' extendedformat only records that a % line was seen, meaning the apertures come
                    ' from the file itself. Units come from %MOMM alone. The first % line
                    ' unchecks the metric menu, so inch is the default.
                    extendedformat = True
                    ' Passes two and three start after the leading run of % lines and skip
                    ' the % lines placed between drawing commands.
                    If cmdstart = linecount Then cmdstart = linecount + 1

                    ' The last digit of the number after X is the count of decimal digits, so
                    ' %FSLAX24Y24 gives 4 and checks ToolStripMenuItem7. The seven items stand for
                    ' 0 to 6 decimals. With no X, TempFloat1 keeps its earlier value.
                    If Strings.Left(GerberLines(linecount), 3) = "%FS" Then
                        ipos = GerberLines(linecount).IndexOf("X")
                        If ipos > -1 Then TempFloat1 = CSng(Strings.Right(CStr(getvalue(GerberLines(linecount), ipos + 1)), 1))
                        If TempFloat1 = 0 Then ToolStripMenuItem3.Checked = True Else ToolStripMenuItem3.Checked = False
                        If TempFloat1 = 1 Then ToolStripMenuItem4.Checked = True Else ToolStripMenuItem4.Checked = False
                        If TempFloat1 = 2 Then ToolStripMenuItem5.Checked = True Else ToolStripMenuItem5.Checked = False
                        If TempFloat1 = 3 Then ToolStripMenuItem6.Checked = True Else ToolStripMenuItem6.Checked = False
                        If TempFloat1 = 4 Then ToolStripMenuItem7.Checked = True Else ToolStripMenuItem7.Checked = False
                        If TempFloat1 = 5 Then ToolStripMenuItem8.Checked = True Else ToolStripMenuItem8.Checked = False
                        If TempFloat1 = 6 Then ToolStripMenuItem9.Checked = True Else ToolStripMenuItem9.Checked = False
                    End If

                    If Strings.Left(GerberLines(linecount), 5) = "%MOMM" Then
                        GBRMetricUnitsToolStripMenuItem.Checked = True
                    End If

                    ' Clear polarity in the leading % lines swaps foreground and background for
                    ' the whole image; later %LPC and %LPD lines switch it per object below.
                    If Strings.Left(GerberLines(linecount), 4) = "%LPC" And cmdstart = linecount + 1 Then
                        lpc = True
                    End If

                    ' Example: %ADD10C,0.010*% splits at the comma into %ADD10C and 0.010*%. The
                    ' number after %ADD is 10, the type letter is C, and with no X in the size
                    ' part the height copies the width.
                    If Strings.Left(GerberLines(linecount), 4) = "%ADD" Then

                        Dim aperturetemp() As String = GerberLines(linecount).Split(New String() {","}, StringSplitOptions.RemoveEmptyEntries)

                        Dim aperturesizes() As String = aperturetemp(1).Split(New String() {"X"}, StringSplitOptions.RemoveEmptyEntries)

                        Dim aperturenum As String = CStr(getvalue(aperturetemp(0), 4))
                        Dim aperturetype As String = Strings.Right(aperturetemp(0), 1)
                        Dim aperturex As String = CStr(getvalue(aperturetemp(1), 0))
                        Dim aperturey As String = aperturex

                        If aperturesizes.Length > 1 Then aperturey = CStr(getvalue(aperturesizes(1), 0))

                        ' Only R gives a rectangle. Every other type letter is stored as CIRC and
                        ' flashed as an ellipse.
                        If aperturetype = "R" Then aperturetype = "RECT" Else aperturetype = "CIRC"

                        ' Rebuilds the definition in the same field order as an .APT line, for
                        ' example "D10 CIRC 0.010 0.010", so the lookups below read field 1 as the
                        ' type and fields 2 and 3 as the sizes.
                        apertureline = "D" & aperturenum & " " & aperturetype & " " & aperturex & " " & aperturey
                        templist.Add(apertureline)

                    End If
                End If
            Next

            ' No % line was found, so the file carries no format or apertures of its own. The
            ' units and precision come from the menu items, and apertures come from a sibling
            ' file.
            If extendedformat = False Then
                ' gbrwarning stays True once set, so this notice appears only on the first such
                ' import.
                If gbrwarning = False Then
                    gbrwarning = True
                    MessageBox.Show("Standard Gerber requires correct unit and precision to be set for accurate import. See Settings, Advance Settings, Gerber Options.", "RS-274-D", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                ' First looks for an .APT file with the same base name, then for one named after
                ' the part of the name that getstring returns.
                If System.IO.File.Exists(Path.GetDirectoryName(OpenFileDialog1.FileName) & "\" & Path.GetFileNameWithoutExtension(OpenFileDialog1.FileName) & ".APT") Then
                    ApertureFile = System.IO.File.ReadAllLines(Path.GetDirectoryName(OpenFileDialog1.FileName) & "\" & Path.GetFileNameWithoutExtension(OpenFileDialog1.FileName) & ".APT")
                ElseIf System.IO.File.Exists(Path.GetDirectoryName(OpenFileDialog1.FileName) & "\" & getstring(Path.GetFileNameWithoutExtension(OpenFileDialog1.FileName), 0) & ".APT") Then
                    ApertureFile = System.IO.File.ReadAllLines(Path.GetDirectoryName(OpenFileDialog1.FileName) & "\" & getstring(Path.GetFileNameWithoutExtension(OpenFileDialog1.FileName), 0) & ".APT")
                Else 'Aperture file not located
                    ' Import goes on without apertures, so every line and flash uses the 1-pixel
                    ' default.
                    MessageBox.Show("Aperture File Not Found", "Alert", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ApertureFile = Nothing
                End If
            Else
                ApertureFile = templist.ToArray
            End If

            decimalscale = 1
            ' unitscale converts file integers to millimetres, and decimalscale converts
            ' aperture sizes into file integers. Example: inch with 4 decimals gives unitscale
            ' 25.4 / 10000 = 0.00254, so X15000 lands at 38.1 mm.
            If GBRMetricUnitsToolStripMenuItem.Checked = False Then
                unitscale = 25.4
            Else
                unitscale = 1
            End If

            ' ToolStripMenuItem3 means no decimal digits, so both scales stay as set above. The
            ' final Else covers six digits, and also the case where no item is checked.
            If ToolStripMenuItem3.Checked = True Then
            ElseIf ToolStripMenuItem4.Checked = True Then
                unitscale = unitscale / 10 : decimalscale = decimalscale / 10
            ElseIf ToolStripMenuItem5.Checked = True Then
                unitscale = unitscale / 100 : decimalscale = decimalscale / 100
            ElseIf ToolStripMenuItem6.Checked = True Then
                unitscale = unitscale / 1000 : decimalscale = decimalscale / 1000
            ElseIf ToolStripMenuItem7.Checked = True Then
                unitscale = unitscale / 10000 : decimalscale = decimalscale / 10000
            ElseIf ToolStripMenuItem8.Checked = True Then
                unitscale = unitscale / 100000 : decimalscale = decimalscale / 100000
            Else
                unitscale = unitscale / 1000000 : decimalscale = decimalscale / 1000000
            End If

            Dim ForeColor As Color = Nothing
            ' Dark polarity draws black on white, clear polarity white on black; %LPC and %LPD in
            ' the drawing pass switch it for the objects that follow.
            If lpc = False Then ForeColor = Color.Black Else ForeColor = Color.White

            ' Bounding pass. It measures the extent of draws and flashes in file integer units,
            ' padded by half the aperture size.
            For linecount As Integer = cmdstart To GerberLines.Length - 1
                If Strings.Left(GerberLines(linecount), 1) = "%" Then Continue For
                ' A D code on the line replaces AD. A line without one keeps the previous code, so
                ' modal coordinates are measured as the same operation.
                cpos = GerberLines(linecount).IndexOf("D")
                If cpos > -1 Then
                    AD = getvalue(GerberLines(linecount), cpos + 1)
                    ' An aperture selection loads that aperture's size so later extents include
                    ' its half-width.
                    If AD >= 10 Then 'aperture changed
                        apermode = AD
                        aperx = 0
                        apery = 0
                        If Not (IsNothing(ApertureFile) Or IgnoreAperture.Checked = True) Then
                            'Try to import aperture file
                            'Finding current aperture
                            For lines As Integer = 0 To ApertureFile.Length - 1
                                apernum = getvalue(ApertureFile(lines), 1)
                                If apermode >= 10 Then 'find aperture size
                                    If apernum = apermode Then
                                        Dim aperturefields() As String = ApertureFile(lines).Split(New String() {" "}, StringSplitOptions.RemoveEmptyEntries)
                                        If aperturefields.Length > 2 Then
                                            ' Sizes below 1, or any size in metric mode, are taken
                                            ' as given. Larger values are thousandths of an inch
                                            ' and are divided by 1000.
                                            If GBRMetricUnitsToolStripMenuItem.Checked Or Val(aperturefields(2)) < 1 Then aperx = Val(aperturefields(2)) Else aperx = Val(aperturefields(2)) / 1000
                                        End If
                                        If aperturefields.Length > 3 Then
                                            If aperturefields.Length > 4 AndAlso Val(aperturefields(3)) = 0 Then 'RECTANGULAR APERTURE
                                                If GBRMetricUnitsToolStripMenuItem.Checked Or Val(aperturefields(2)) < 1 Then apery = Val(aperturefields(4)) Else apery = Val(aperturefields(4)) / 1000
                                            Else
                                                If GBRMetricUnitsToolStripMenuItem.Checked Or Val(aperturefields(2)) < 1 Then apery = Val(aperturefields(3)) Else apery = Val(aperturefields(3)) / 1000
                                            End If
                                        Else
                                            apery = aperx
                                        End If
                                    End If
                                End If
                            Next lines
                            ' Converts the size into half a width in file integer units. Example:
                            ' 0.010 inch with four decimals gives 0.010 / 0.0001 / 2 = 50 units of
                            ' padding on each side.
                            aperx = aperx / decimalscale / 2
                            apery = apery / decimalscale / 2
                        End If
                        ' The selecting line is then handled as a move, so its own coordinates, if
                        ' any, do not count toward the bounds.
                        AD = 2
                    End If
                End If
                ' Draws (D01) and flashes (D03) count toward the bounds. So do coordinates seen
                ' before the first D code, while AD is still 0.
                If AD <> 2 Then 'import only draw commands
                    ipos = GerberLines(linecount).IndexOf("X")
                    If ipos > -1 Then
                        TempFloat1 = getvalue(GerberLines(linecount), ipos + 1)
                        If TempFloat1 - aperx < minx Then minx = TempFloat1 - aperx
                        If TempFloat1 + aperx > maxx Then maxx = TempFloat1 + aperx
                    End If
                    ipos1 = GerberLines(linecount).IndexOf("Y")
                    If ipos1 > -1 Then
                        TempFloat2 = getvalue(GerberLines(linecount), ipos1 + 1)
                        If TempFloat2 - apery < miny Then miny = TempFloat2 - apery
                        If TempFloat2 + apery > maxy Then maxy = TempFloat2 + apery
                    End If
                End If
            Next

            ' With relocation on, the lower-left corner moves to the origin, and TempX1/TempY1
            ' hold the offset that the drawing pass subtracts.
            If RelocateOriginToolStripMenuItem.Checked Then
                TempX1 = minx : TempY1 = miny
                minx = 0 : miny = 0
                maxx = maxx - TempX1
                maxy = maxy - TempY1
            Else
                ' With relocation off, only a negative minimum is shifted to zero. Otherwise the
                ' offset stays 0 and the blank margin below the drawing is kept.
                If minx < 0 Then
                    TempX1 = minx
                    minx = 0
                    maxx = maxx - TempX1
                End If
                If miny < 0 Then
                    TempY1 = miny
                    miny = 0
                    maxy = maxy - TempY1
                End If
            End If

            ' Power-of-ten scaling keeps the output size manageable. Example: 5,000,000 units at
            ' 0.001 mm is 5000 mm, which is over 1000, so unitscale becomes 0.0001 and the width
            ' becomes 500 mm.
            If maxx * unitscale > 100000 Or maxy * unitscale > 100000 Then
                unitscale = unitscale / 1000
            ElseIf maxx * unitscale > 10000 Or maxy * unitscale > 10000 Then
                unitscale = unitscale / 100
            ElseIf maxx * unitscale > 1000 Or maxy * unitscale > 1000 Then
                unitscale = unitscale / 10
            End If

            ' Small boards are enlarged tenfold. Example: 2000 units at 0.00254 mm is 5.08 mm,
            ' under 10, so unitscale becomes 0.0254 and the width becomes 50.8 mm. The Or means a
            ' single small dimension is enough to trigger it.
            If maxx * unitscale < 10 Or maxy * unitscale < 10 Then
                unitscale = unitscale * 10
            ElseIf maxx * unitscale < 1 Or maxy * unitscale < 1 Then
                unitscale = unitscale * 100
            End If

            ' From here on the bounds are in millimetres.
            minx = minx * unitscale
            maxx = maxx * unitscale
            miny = miny * unitscale
            maxy = maxy * unitscale

            ' Resolution is millimetres per pixel, so 38.1 mm at 0.1 becomes 381 pixels. Rounding
            ' up keeps the last partial pixel.
            ImageWidth = Math.Ceiling(maxx / Resolution)
            ImageHeight = Math.Ceiling(maxy / Resolution)

            ' The bitmap spans 0 to maxx and 0 to maxy, not minx to maxx.
            OriginalImage = New Bitmap(ImageWidth, ImageHeight)

            GraphicsContext = Graphics.FromImage(OriginalImage)

            ' The background is the opposite of the starting foreground colour.
            If lpc = False Then GraphicsContext.Clear(Color.White) Else GraphicsContext.Clear(Color.Black)

            ' Drawing pass. It converts each command to pixels and paints it. Polarity lines are
            ' read here before % lines are skipped.
            For linecount As Integer = cmdstart To GerberLines.Length - 1

                ' Clear polarity draws the following objects in the background colour.
                If Strings.Left(GerberLines(linecount), 4) = "%LPC" Then ForeColor = Color.White
                If Strings.Left(GerberLines(linecount), 4) = "%LPD" Then ForeColor = Color.Black
                If Strings.Left(GerberLines(linecount), 1) = "%" Then Continue For

                ' M02 ends the program. Lines after it are not drawn.
                cpos = GerberLines(linecount).IndexOf("M")
                If cpos > -1 Then
                    AD = getvalue(GerberLines(linecount), cpos + 1)
                    If AD = 2 Then Exit For
                End If

                ' As in the bounding pass, AD keeps its value on lines with no D code.
                cpos = GerberLines(linecount).IndexOf("D")
                If cpos > -1 Then
                    AD = getvalue(GerberLines(linecount), cpos + 1)
                End If

                ' G36 starts collecting region vertices. G37 fills the collected outline, if it
                ' has at least three points, and then clears the list.
                gpos = GerberLines(linecount).IndexOf("G")
                If gpos > -1 Then
                    GCode = getvalue(GerberLines(linecount), gpos + 1)
                    If GCode = 36 Then
                        isclosed = True
                    End If
                    If GCode = 37 Then
                        If closedpath.Count > 2 Then
                            Using BackBrush As New SolidBrush(ForeColor)
                                GraphicsContext.FillPolygon(BackBrush, closedpath.ToArray)
                            End Using
                        End If
                        isclosed = False
                        closedpath.Clear()
                    End If
                End If

                ' A missing X or Y keeps the previous value. Example: X15000 with no offset,
                ' unitscale 0.00254 and Resolution 0.1 gives 15000 × 0.00254 / 0.1 = 381 pixels.
                ipos = GerberLines(linecount).IndexOf("X")
                If ipos > -1 Then
                    TempFloat1 = getvalue(GerberLines(linecount), ipos + 1)
                    TempFloat1 = TempFloat1 - TempX1
                    TempFloat1 = TempFloat1 * unitscale
                    TempFloat1 = TempFloat1 / Resolution
                End If
                ipos1 = GerberLines(linecount).IndexOf("Y")
                If ipos1 > -1 Then
                    TempFloat2 = getvalue(GerberLines(linecount), ipos1 + 1)
                    TempFloat2 = TempFloat2 - TempY1
                    TempFloat2 = TempFloat2 * unitscale
                    TempFloat2 = TempFloat2 / Resolution
                End If

                ' An aperture-selection code records the new aperture, and the line is then
                ' treated as a move.
                If AD = 1 Then
                    interpolateD = 1
                ElseIf AD = 2 Then
                    interpolateD = 2
                ElseIf AD = 3 Then
                    interpolateD = 3
                Else
                    If AD >= 10 Then
                        apermode = AD
                    End If
                    interpolateD = 2
                End If

                ' With no aperture list, or with IgnoreAperture checked, every line is one pixel
                ' wide and every flash is a 2-pixel dot.
                If IsNothing(ApertureFile) Or IgnoreAperture.Checked = True Then
                    aperx = 1
                    apery = 1
                    need_jog = False
                Else
                    need_jog = False
                    ' The current aperture's size is looked up again on every line, so the
                    ' aperture in force always comes from apermode.
                    For lines As Integer = 0 To ApertureFile.Length - 1
                        apernum = getvalue(ApertureFile(lines), 1)
                        If apermode >= 10 Then 'find aperture size
                            If apernum = apermode Then
                                Dim aperturefields() As String = ApertureFile(lines).Split(New String() {" "}, StringSplitOptions.RemoveEmptyEntries)
                                ' Only the first four letters of the type word are compared,
                                ' case-insensitively. Any word other than these four gives ellipse
                                ' flashes.
                                If UCase(Strings.Left(aperturefields(1), 4)) = "RECT" Or UCase(Strings.Left(aperturefields(1), 4)) = "SQUA" Or UCase(Strings.Left(aperturefields(1), 4)) = "DRAW" Or UCase(Strings.Left(aperturefields(1), 4)) = "LINE" Then
                                    rectmode = 1
                                Else
                                    rectmode = 0
                                End If
                                If aperturefields.Length > 2 Then
                                    ' Here sizes become pixels directly. Below 1 they are
                                    ' inches, or millimetres in metric; otherwise they are
                                    ' thousandths of an inch. Example: 0.010 inch at 0.1 mm
                                    ' per pixel is 2.54.
                                    If Val(aperturefields(2)) < 1 Then
                                        If GBRMetricUnitsToolStripMenuItem.Checked = False Then aperx = (Val(aperturefields(2)) * 25.4) / Resolution Else aperx = Val(aperturefields(2)) / Resolution
                                    Else
                                        If GBRMetricUnitsToolStripMenuItem.Checked = False Then aperx = (Val(aperturefields(2)) * 0.0254) / Resolution Else aperx = Val(aperturefields(2)) / Resolution
                                    End If
                                    ' A zero width marks the aperture as blank. When a height is
                                    ' present, the checks below decide using both sizes.
                                    If Val(aperturefields(2)) = 0 Then need_jog = True
                                Else
                                    aperx = 1
                                End If
                                If aperturefields.Length > 3 Then
                                    ' Same field layout as the bounding pass. A fifth field with a
                                    ' zero fourth field gives the height from the fifth.
                                    If aperturefields.Length > 4 AndAlso Val(aperturefields(3)) = 0 Then 'RECTANGULAR APERTURE
                                        If Val(aperturefields(4)) < 1 Then
                                            If GBRMetricUnitsToolStripMenuItem.Checked = False Then apery = (Val(aperturefields(4)) * 25.4) / Resolution Else apery = Val(aperturefields(4)) / Resolution
                                        Else
                                            If GBRMetricUnitsToolStripMenuItem.Checked = False Then apery = (Val(aperturefields(4)) * 0.0254) / Resolution Else apery = Val(aperturefields(4)) / Resolution
                                        End If
                                        If Val(aperturefields(2)) = 0 AndAlso Val(aperturefields(4)) = 0 Then
                                            need_jog = True
                                        Else
                                            need_jog = False
                                        End If
                                    Else
                                        If Val(aperturefields(3)) < 1 Then
                                            If GBRMetricUnitsToolStripMenuItem.Checked = False Then apery = (Val(aperturefields(3)) * 25.4) / Resolution Else apery = Val(aperturefields(3)) / Resolution
                                        Else
                                            If GBRMetricUnitsToolStripMenuItem.Checked = False Then apery = (Val(aperturefields(3)) * 0.0254) / Resolution Else apery = Val(aperturefields(3)) / Resolution
                                        End If
                                        If Val(aperturefields(2)) = 0 AndAlso Val(aperturefields(3)) = 0 Then
                                            need_jog = True
                                        Else
                                            need_jog = False
                                        End If
                                    End If
                                Else
                                    apery = aperx
                                End If
                                ' Sizes are kept to at least one pixel so pens and shapes never
                                ' have zero width.
                                If aperx < 1 Then aperx = 1
                                If apery < 1 Then apery = 1
                            End If
                        End If
                    Next lines
                End If

                ' In a region, D01 adds a vertex. Otherwise it draws a round-capped line from the
                ' pen position, with the aperture width as the stroke.
                If interpolateD = 1 Then 'interpol image
                    If isclosed Then 'polygon list
                        closedpath.Add(New PointF(TempFloat1, TempFloat2))
                    Else
                        Using SketchBackBrush As New SolidBrush(ForeColor)
                            Using SketchPen As New Pen(SketchBackBrush, aperx)
                                SketchPen.StartCap = System.Drawing.Drawing2D.LineCap.Round
                                SketchPen.EndCap = System.Drawing.Drawing2D.LineCap.Round
                                If SkipBlankApertureToolStripMenuItem.Checked = True Then
                                    If need_jog Then GoTo SkipDraw
                                End If

                                ' The line starts at the rounded integer pen position left by the
                                ' previous command.
                                GraphicsContext.DrawLine(SketchPen, New Point(TempX, TempY), New Point(TempFloat1, TempFloat2))
                            End Using
                        End Using
                    End If
' Skipped draws still reach this point, so the pen advances even when nothing is painted.
SkipDraw:
                    TempX = TempFloat1
                    TempY = TempFloat2
                ElseIf interpolateD = 2 Then 'move to
                    ' A move only updates the pen position outside regions.
                    TempX = TempFloat1
                    TempY = TempFloat2
                    If isclosed Then 'polygon list
                        ' A move inside a region with three or more vertices fills and clears
                        ' that contour. The move point then starts the next contour; with
                        ' fewer vertices it is added to the current one.
                        If closedpath.Count > 2 Then
                            Using BackBrush As New SolidBrush(ForeColor)
                                GraphicsContext.FillPolygon(BackBrush, closedpath.ToArray)
                            End Using
                            closedpath.Clear()
                        End If
                        closedpath.Add(New PointF(TempFloat1, TempFloat2))
                    End If
                ElseIf interpolateD = 3 Then 'draw flash
                    TempX = TempFloat1
                    TempY = TempFloat2
                    ' Flashes over 2 pixels in both directions use the aperture's true shape.
                    ' Thinner flashes are widened to a 2-pixel strip or dot so they stay visible.
                    If aperx > 2 And apery > 2 Then
                        Using BackBrush As New SolidBrush(ForeColor)
                            If rectmode = 1 Then
                                GraphicsContext.FillRectangle(BackBrush, New Rectangle(TempX - (aperx / 2), TempY - (apery / 2), aperx, apery))
                            Else
                                GraphicsContext.FillEllipse(BackBrush, New Rectangle(TempX - (aperx / 2), TempY - (apery / 2), aperx, apery))
                            End If
                        End Using
                    Else 'tiny draw
                        ' Only the width is over 2 pixels, so the flash becomes a horizontal bar 2
                        ' pixels tall.
                        If aperx > 2 Then
                            Using BackBrush As New SolidBrush(ForeColor)
                                If rectmode = 1 Then
                                    GraphicsContext.FillRectangle(BackBrush, New Rectangle(TempX - (aperx / 2), TempY - 1, aperx, 2))
                                Else
                                    GraphicsContext.FillEllipse(BackBrush, New Rectangle(TempX - (aperx / 2), TempY - 1, aperx, 2))
                                End If
                            End Using
                        ElseIf apery > 2 Then
                            Using BackBrush As New SolidBrush(ForeColor)
                                If rectmode = 1 Then
                                    GraphicsContext.FillRectangle(BackBrush, New Rectangle(TempX - 1, TempY - (apery / 2), 2, apery))
                                Else
                                    GraphicsContext.FillEllipse(BackBrush, New Rectangle(TempX - 1, TempY - (apery / 2), 2, apery))
                                End If
                            End Using
                        Else 'point
                            ' Both sizes are 2 pixels or less, so a 2 by 2 dot is drawn.
                            Using BackBrush As New SolidBrush(ForeColor)
                                If rectmode = 1 Then
                                    GraphicsContext.FillRectangle(BackBrush, New Rectangle(TempX - 1, TempY - 1, 2, 2))
                                Else
                                    GraphicsContext.FillEllipse(BackBrush, New Rectangle(TempX - 1, TempY - 1, 2, 2))
                                End If
                            End Using
                        End If
                    End If
                End If
            Next

            ' The offset was in file units; it is converted to millimetres because drill
            ' coordinates are converted to millimetres before it is subtracted.
            TempX1 = TempX1 * unitscale
            TempY1 = TempY1 * unitscale

            ' The drill file is looked up by the same two names as the .APT file. ApertureFile is
            ' reused to hold its lines.
            If GBRLoadDrill.Checked Then
                ApertureFile = Nothing
                If System.IO.File.Exists(Path.GetDirectoryName(OpenFileDialog1.FileName) & "\" & Path.GetFileNameWithoutExtension(OpenFileDialog1.FileName) & ".drl") Then
                    ApertureFile = System.IO.File.ReadAllLines(Path.GetDirectoryName(OpenFileDialog1.FileName) & "\" & Path.GetFileNameWithoutExtension(OpenFileDialog1.FileName) & ".drl")
                ElseIf System.IO.File.Exists(Path.GetDirectoryName(OpenFileDialog1.FileName) & "\" & getstring(Path.GetFileNameWithoutExtension(OpenFileDialog1.FileName), 0) & ".drl") Then
                    ApertureFile = System.IO.File.ReadAllLines(Path.GetDirectoryName(OpenFileDialog1.FileName) & "\" & getstring(Path.GetFileNameWithoutExtension(OpenFileDialog1.FileName), 0) & ".drl")
                End If
            Else
                ApertureFile = Nothing
            End If

            If Not IsNothing(ApertureFile) Then
                ' Tools 0 to 99. Tools with no T<n>C line get the default of 0.039 or 1.
                Dim drill_size(99) As Single
                Dim drill_select As Integer = 0
                ' The Gerber's automatic power-of-ten scaling, which holes and positions follow too.
                Dim drillscale As Single
                ' Example: inch with four decimals gives 0.00254 / 0.0001 / 25.4 = 1. After a
                ' tenfold enlargement it gives 10.
                If GBRMetricUnitsToolStripMenuItem.Checked = False Then drillscale = unitscale / decimalscale / 25.4 Else drillscale = unitscale / decimalscale
                ' Drill units are separate from the Gerber units. They are millimetres unless
                ' an INCH line appears, and that line only affects the lines after it.
                ' Coordinates written without a decimal point carry the Gerber's decimal digits.
                unitscale = 1
                For i As Integer = 0 To 99
                    If GBRMetricUnitsToolStripMenuItem.Checked = False Then drill_size(i) = 0.039 Else drill_size(i) = 1
                Next
                ' Lines are read from index 1 onward, and the unit, tool and coordinate checks are
                ' applied to each line independently.
                For lines As Integer = 1 To ApertureFile.Length - 1
                    If Strings.Left(ApertureFile(lines), 4) = "INCH" Then unitscale = 25.4
                    ' A T<n> line selects tool n (T01 and T1 alike); with C<size> it also
                    ' defines the tool's size.
                    If Strings.Left(ApertureFile(lines), 1) = "T" Then
                        ' Example: T1C0.8 selects tool 1 and sets its size to 0.8. A later bare T1
                        ' only reselects it.
                        drill_select = getvalue(ApertureFile(lines), 1)
                        If ApertureFile(lines).IndexOf("C") > -1 Then drill_size(drill_select) = getvalue(ApertureFile(lines), ApertureFile(lines).IndexOf("C") + 1)
                    End If

                    ipos = ApertureFile(lines).IndexOf("X")
                    If ipos > -1 Then
                        TempFloat1 = getvalue(ApertureFile(lines), ipos + 1)
                        ' The decimal-point check looks at the whole line. Example: X15000 with
                        ' four decimals becomes 1.5, then 38.1 after INCH, then 38.1 mm with
                        ' drillscale 1. Subtracting the offset and dividing by 0.1 gives 381
                        ' pixels.
                        If ApertureFile(lines).IndexOf(".") = -1 Then TempFloat1 = TempFloat1 * decimalscale
                        TempFloat1 = TempFloat1 * unitscale * drillscale
                        TempFloat1 = TempFloat1 - TempX1
                        TempFloat1 = TempFloat1 / Resolution
                    End If
                    ipos1 = ApertureFile(lines).IndexOf("Y")
                    If ipos1 > -1 Then
                        TempFloat2 = getvalue(ApertureFile(lines), ipos1 + 1)
                        If ApertureFile(lines).IndexOf(".") = -1 Then TempFloat2 = TempFloat2 * decimalscale
                        TempFloat2 = TempFloat2 * unitscale * drillscale
                        TempFloat2 = TempFloat2 - TempY1
                        TempFloat2 = TempFloat2 / Resolution
                    End If

                    ' A hole is drawn only when the line has both an X and a Y.
                    If ipos > -1 And ipos1 > -1 Then
                        DrillDiameter = drill_size(drill_select)
                        ' The diameter goes through the same unit and power-of-ten scaling as the
                        ' positions. Example: 0.8 mm at 0.1 mm per pixel is 8 pixels.
                        DrillDiameter = DrillDiameter * unitscale * drillscale
                        DrillDiameter = DrillDiameter / Resolution
                        ' Holes use the background colour, so they show as openings in the copper.
                        If lpc = False Then
                            ForeColor = Color.White
                        Else
                            ForeColor = Color.Black
                        End If
                        Using BackBrush As New SolidBrush(ForeColor)
                            GraphicsContext.FillEllipse(BackBrush, New Rectangle(TempFloat1 - (DrillDiameter / 2), TempFloat2 - (DrillDiameter / 2), DrillDiameter, DrillDiameter))
                        End Using
                    End If
                Next
            End If

            ' LoadedImage keeps the drawn bitmap before blackwhite processes it.
            LoadedImage = OriginalImage
            GraphicsContext.Dispose()

            OriginalImage = blackwhite(OriginalImage)
            ' AdjustedImage is a separate copy, so later adjustments leave OriginalImage
            ' untouched.
            AdjustedImage = New Bitmap(OriginalImage)
            ' Gerber Y grows upward while bitmap rows grow downward, hence the vertical flip. libgdiplus
            ' ignores a flip that comes with no turn, so it is made as a transpose and a quarter turn.
            For Each b As Bitmap In {LoadedImage, OriginalImage, AdjustedImage}
                b.RotateFlip(RotateFlipType.Rotate90FlipX)
                b.RotateFlip(RotateFlipType.Rotate270FlipNone)
            Next
            ' The picture box shows the flipped adjusted copy.
            PBOriginal.Image = AdjustedImage

            ' Resets brightness, contrast, gamma, inversion and rotation so a new import starts
            ' unadjusted.
            bvalue = 0
            cvalue = 0
            gvalue = 100
            iInverted = False
            iRotated = False
            ImageLabel.Text = CStr(PBOriginal.Image.Width) & "px X " & CStr(PBOriginal.Image.Height) & "px"
            ' Output size in millimetres is pixels times millimetres per pixel. The recomputed
            ' size rounds the bounds up to whole pixels.
            OutputW = PBOriginal.Image.Width * Resolution
            OutputH = PBOriginal.Image.Height * Resolution
            origow = OutputW
            origoh = OutputH
            OutputLabel.Text = OutputW.ToString("0.0") & "mm X " & OutputH.ToString("0.0") & "mm"
            ' Width divided by height is kept as the aspect ratio used for later resizing.
            DefaultAspect = PBOriginal.Image.Width / PBOriginal.Image.Height
            ToolStripButton3.PerformClick()

            UpdateImage()

            ToolStripStatusLabel.Text = "Ready"
            Me.Refresh()

            OpenFileDialog1.Dispose()

        Catch ex As Exception
            ' Releases the drawing surface if the failure happened after it was created.
            If GraphicsContext IsNot Nothing Then GraphicsContext.Dispose()
            MessageBox.Show("Invalid format.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ToolStripStatusLabel.Text = "Ready"
            Me.Refresh()

            OpenFileDialog1.Dispose()
        End Try

    End Sub

End Class
