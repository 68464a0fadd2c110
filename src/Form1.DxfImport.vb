' Imports a DXF drawing as a flat list of line segments. ReadDXFFile reads the file chosen in
' OpenFileDialog1 as pairs of lines, each a group code followed by its value, and scans it twice.
' The first pass collects text style names and fonts. The second pass reads the header's angle
' base, angle direction and units, then runs a state machine keyed by EntityMode. In it, LINE and
' polyline vertices are written at once, while other entities buffer their values and are emitted
' when the next group code 0 begins another entity. Every segment is stored in DXFPoints as
' "x1,y1,x2,y2,n" and widens the form's minx/miny/maxx/maxy bounds, after which menu options pick
' warnings, origin relocation and optimisation before drawDXF and DXF2GCode run.
Imports System.Drawing.Drawing2D
Partial Public Class Form1
    Inherits Form

    ''' <summary>
    ''' Every unset coordinate, angle or point uses the sentinel -999999, and the tests throughout
    ''' compare against it, so a real value equal to the sentinel is treated as unset. Any exception
    ''' ends in the outer Catch with only "Invalid format.": a non-numeric group code, a missing
    ''' file, or an odd line count that leaves strline(i + 1) out of range.
    ''' </summary>
    Private Sub ReadDXFFile()
        Try
            ' Drops the previous picture, text lines, images and point list so nothing from an
            ' earlier file or image survives this load.
            PBOriginal.BackgroundImage = Nothing
            If FileLines Is Nothing Then
            Else
                FileLines.Clear()
            End If
            ' Only LoadedImage is tested; when it is set, the original and adjusted images are
            ' dropped along with it.
            If LoadedImage Is Nothing Then
            Else
                LoadedImage = Nothing
                OriginalImage = Nothing
                AdjustedImage = Nothing
            End If
            If PBOriginal Is Nothing Then
            Else
                PBOriginal.Image = Nothing
            End If
            LinesGenerated = False
            VectorMode = True
            SketchMode = False
            If DXFPoints Is Nothing Then
            Else
                DXFPoints.Clear()
            End If

            Dim angbase%, angdir%
            ' Bulge working values: a DXF bulge is tan(θ/4) of the arc's included angle θ, so the
            ' angle is recovered below as 4·atan(bulge).
            Dim bulgeincludedangle!, bulgelinelength!, bulgeradius!, bulgestartdegree!, bulgestopdegree!
            Dim bulgeclockwise, drawcurve, bulgeexists, splinefit, polylineclosed, polylineclosure, invertex As Boolean
            Dim lastX!, lastY!, last3dX!, last3dY!, pathstartx!, pathstarty!
            Dim viewportdrawx!, viewportdrawy!, viewportdrawxrot!, ellipseratio!, textingmirror!
            Dim textelementsincluded, complexentitiesincluded As Boolean
            Dim textfontstyle%

            ' The whole file is read at once; both passes treat index i as a group code and i + 1
            ' as its value.
            Dim strline() As String = IO.File.ReadAllLines(OpenFileDialog1.FileName)
            ' Bounds start inverted so the first emitted point replaces all four; if no geometry
            ' is found they stay at ±999999.
            maxx = -999999
            maxy = -999999
            minx = 999999
            miny = 999999
            ' Scale applied to every coordinate read; 25.4 turns inch drawings into millimetres.
            Dim DXFScaleFactor! = 1.0
            Dim handler$ = ""
            Dim inheader As Boolean = False
            Dim inentities As Boolean = False
            ' Which entity's values are being collected: 0 none, 1 LINE, 2 LWPOLYLINE, 3 CIRCLE or
            ' ARC, 4 ELLIPSE, 5 SPLINE, 6 TEXT or MTEXT, 7 POLYLINE.
            Dim EntityMode% = 0

            ' Style table slots 0 to 20; -1 means no STYLE record has been seen yet.
            Dim styleindex% = -1
            Dim stylefonts(20) As String
            Dim stylenames(20) As String
            ' These slots are reused per entity: for LINE they hold the start and end points, for
            ' polylines the previous and current vertex, for circles and ellipses the centre, and
            ' for text the insertion point plus the height in storedviewporty.
            Dim currentviewportx! = -999999
            Dim currentviewporty! = -999999
            Dim storedviewportx! = -999999
            Dim storedviewporty! = -999999
            ' An angle left at the sentinel means no start angle was given, which draws the whole
            ' circle or ellipse.
            Dim viewportstartangle! = -999999
            Dim viewportendangle! = -999999
            Dim textcontentgen$ = ""
            Dim fontface$ = "Arial"
            Dim fontstyle$ = ""
            Dim drawfont As New FontFamily("Arial")
            ' Spline control points, collected until the entity is flushed at the next code 0.
            Dim vertexlist As New List(Of PointF)
            ' Holds the first point of an LWPOLYLINE so a closed one can get its final segment
            ' back to the start.
            Dim possibleclosureX! = -999999
            Dim possibleclosureY! = -999999
            bulge = 0
            dxfstartline = 0
            DXFPoints = New List(Of String)
            ' Value of group code 62 (the colour number in DXF), written as the fifth field of
            ' every segment.
            Dim linetypegen% = 0

            'Get any overriding information about the DXF file
            If OverrideDXFUnitsToolStripMenuItem.Checked AndAlso ForceConversionToolStripMenuItem.Checked Then
                ' With both override options on, inches are forced for every file, and
                ' $MEASUREMENT below cannot change it.
                DXFScaleFactor = 25.4
            End If
            ' Files starting with this template marker have extra lines before the DXF data. The
            ' scan stops on the first line equal to "SECTION" and steps back one, so pairing
            ' starts on the 0 code before it; without such a line the index runs past the end and
            ' the import fails as invalid.
            If Strings.Left(strline(0), 17) = "ValleRio Template" Then
                While strline(dxfstartline) <> "SECTION"
                    dxfstartline = dxfstartline + 1
                End While
                dxfstartline = dxfstartline - 1
            End If
            'Run through each line in the DXF to get information about the file
            For i = dxfstartline To strline.Count - 1 Step 2
                ' The group code converts to Integer implicitly; a non-numeric code line throws
                ' and aborts the whole import.
                Dim j% = strline(i).ToString
                Dim value$ = strline(i + 1)
                If j = 0 And UCase(value) = "STYLE" Then
                    styleindex = styleindex + 1
                    If styleindex > 20 Then Exit For
                End If
                If j = 2 AndAlso styleindex >= 0 Then stylenames(styleindex) = value
                If j = 1000 AndAlso styleindex >= 0 Then stylefonts(styleindex) = value
                If j = 0 AndAlso styleindex >= 0 AndAlso UCase(value) = "ENDTAB" Then Exit For
            Next
            ' Second pass over the same pairs: header variables first, then entities once the
            ' ENTITIES section name is seen.
            For i = dxfstartline To strline.Count - 1 Step 2
                Dim j% = strline(i).ToString
                Dim value$ = strline(i + 1)
                ' A HEADER section turns header parsing on and ENTITIES turns it off; nothing
                ' turns inentities off again, so later sections are still read as entities.
                If j = 2 And UCase(value) = "HEADER" Then inheader = True
                If j = 2 And UCase(value) = "ENTITIES" Then
                    inheader = False
                    inentities = True
                End If
                If inheader = True Then
                    ' Header values come from the pair after the variable name: $ANGBASE must be
                    ' followed by code 50 and $ANGDIR by code 70, otherwise the default 0 stays.
                    If value = "$ANGBASE" Then
                        If CDbl(strline(i + 2)) = 50 Then
                            angbase = strline(i + 3)
                        End If
                    ElseIf value = "$ANGDIR" Then
                        If CDbl(strline(i + 2)) = 70 Then
                            angdir = strline(i + 3)
                        End If
                    ElseIf value = "$MEASUREMENT" Then
                        ' Units: override without force keeps drawing units (scale 1); override
                        ' with force keeps the 25.4 set earlier; otherwise $MEASUREMENT decides,
                        ' where 0 (imperial in DXF) gives 25.4 and any other value or layout gives
                        ' 1.
                        If OverrideDXFUnitsToolStripMenuItem.Checked AndAlso Not ForceConversionToolStripMenuItem.Checked Then
                            DXFScaleFactor = 1
                        ElseIf OverrideDXFUnitsToolStripMenuItem.Checked AndAlso ForceConversionToolStripMenuItem.Checked Then
                        Else
                            If CDbl(strline(i + 2)) = 70 AndAlso CDbl(strline(i + 3)) = 0 Then
                                DXFScaleFactor = 25.4
                            Else
                                DXFScaleFactor = 1
                            End If
                        End If
                    End If
                End If
                If inentities Then
                    ' Inside a POLYLINE each VERTEX starts with group code 0. Relabelling that
                    ' code to 100 keeps the vertex from ending the polyline, so vertices keep
                    ' chaining until the next non-VERTEX code 0 flushes the entity. For the same
                    ' reason the bulge is not reset between vertices. From the first VERTEX on,
                    ' code 70 is a vertex flag, not the polyline's closed flag.
                    If value = "VERTEX" AndAlso EntityMode = 7 Then
                        j = 100
                        invertex = True
                    End If
                    ' A group code 0 closes the previous entity: its buffered geometry is written
                    ' here, before the new entity type in value is examined.
                    If j = 0 Then
                        ' polylineclosure is set once a polyline has its first vertex. Together
                        ' with the closed flag from code 70, it decides whether a final segment
                        ' back to the start is added.
                        If EntityMode = 2 Or EntityMode = 7 Then
                            If polylineclosure = True Then
                                If polylineclosed = True Then
                                    ' Straight closure runs from the last vertex to
                                    ' possibleclosure, which the LWPOLYLINE branch sets. When that
                                    ' is unset, as for POLYLINE, it runs to lastX/lastY, which
                                    ' still hold the first vertex.
                                    If bulge = 0 Then
                                        If possibleclosureX <> -999999 AndAlso possibleclosureY <> -999999 Then
                                            DXFPoints.Add(last3dX.ToString("0.00") & "," & last3dY.ToString("0.00") & "," & possibleclosureX.ToString("0.00") & "," & possibleclosureY.ToString("0.00") & "," & linetypegen.ToString)
                                        Else
                                            DXFPoints.Add(last3dX.ToString("0.00") & "," & last3dY.ToString("0.00") & "," & lastX.ToString("0.00") & "," & lastY.ToString("0.00") & "," & linetypegen.ToString)
                                        End If
                                    Else
                                        ' Closing segment with a bulge: a positive bulge is passed
                                        ' to DrawArc as clockwise. The included angle is
                                        ' 4·atan(bulge), and the radius is half the chord over
                                        ' sin(θ/2), written as cos(θ/2 − π/2). For bulge 1 and a
                                        ' 10-unit chord, θ = π and radius = 5 / 1 = 5, a
                                        ' semicircle.
                                        If bulge > 0 Then
                                            bulgeclockwise = True
                                        Else
                                            bulgeclockwise = False
                                        End If
                                        bulgeincludedangle = 4 * Math.Atan(bulge)
                                        bulgelinelength = PointDistance(New PointF(last3dX, last3dY), New PointF(possibleclosureX, possibleclosureY))
                                        bulgeradius = System.Math.Abs(bulgelinelength / 2 / Math.Cos((bulgeincludedangle / 2) - (Math.PI / 2)))
                                        ' When DrawArc returns True, the arc is built from rCircle
                                        ' with bulgestartdegree and bulgestopdegree, flattened and
                                        ' written point to point; when it returns False, a
                                        ' straight chord is written instead.
                                        drawcurve = DrawArc(New PointF(last3dX, last3dY), New PointF(possibleclosureX, possibleclosureY), bulgeradius, bulgeclockwise, bulgestartdegree, bulgestopdegree)
                                        If drawcurve Then
                                            ' Clearing lastX first means the first flattened point
                                            ' only seeds the chain and writes no segment.
                                            lastX = -999999
                                            lastY = -999999
                                            last3dX = -999999
                                            last3dY = -999999
                                            Dim bpath1 As GraphicsPath = New GraphicsPath
                                            Dim bmat1 As Matrix = New Matrix
                                            bmat1.Translate(0, 0)
                                            bpath1.AddArc(rCircle, bulgestartdegree, bulgestopdegree)
                                            bpath1.Flatten(bmat1, 0.05)
                                            Dim pp1() As PointF = bpath1.PathPoints()
                                            If pp1.Length > 0 Then
                                                For pt1 As Integer = 0 To pp1.Length - 1
                                                    last3dX = pp1(pt1).X
                                                    last3dY = pp1(pt1).Y
                                                    If last3dX > maxx Then maxx = last3dX
                                                    If last3dY > maxy Then maxy = last3dY
                                                    If last3dX < minx Then minx = last3dX
                                                    If last3dY < miny Then miny = last3dY
                                                    ' Each later point writes a segment to its
                                                    ' predecessor; the Reverse segments option only
                                                    ' swaps which end comes first in the string.
                                                    If lastX > -999999 Then
                                                        If ReverseDXFSegmentsToolStripMenuItem.Checked Then
                                                            DXFPoints.Add(lastX.ToString("0.00") & "," & lastY.ToString("0.00") & "," & last3dX.ToString("0.00") & "," & last3dY.ToString("0.00") & "," & linetypegen.ToString)
                                                        Else
                                                            DXFPoints.Add(last3dX.ToString("0.00") & "," & last3dY.ToString("0.00") & "," & lastX.ToString("0.00") & "," & lastY.ToString("0.00") & "," & linetypegen.ToString)
                                                        End If
                                                    End If
                                                    lastX = last3dX
                                                    lastY = last3dY
                                                Next

                                            End If
                                            bmat1.Dispose()
                                            bpath1.Dispose()
                                            vertexlist.Clear()

                                        Else
                                            If possibleclosureX <> -999999 AndAlso possibleclosureY <> -999999 Then
                                                DXFPoints.Add(last3dX.ToString("0.00") & "," & last3dY.ToString("0.00") & "," & possibleclosureX.ToString("0.00") & "," & possibleclosureY.ToString("0.00") & "," & linetypegen.ToString)
                                            Else
                                                DXFPoints.Add(last3dX.ToString("0.00") & "," & last3dY.ToString("0.00") & "," & lastX.ToString("0.00") & "," & lastY.ToString("0.00") & "," & linetypegen.ToString)
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                        ' Circles, arcs, ellipses, splines and text were only buffered while their
                        ' codes arrived; here each becomes a GraphicsPath, is flattened and
                        ' written out as segments.
                        If EntityMode = 3 Or EntityMode = 4 Or EntityMode = 5 Or EntityMode = 6 Then
                            Dim path As GraphicsPath = New GraphicsPath
                            Dim mat As Matrix = New Matrix
                            mat.Translate(0, 0)
                            Dim drawangle!
                            'Add arcs,circles and ellipses
                            If EntityMode = 3 Or EntityMode = 4 Then
                                ' A missing start angle (CIRCLE carries none) or a 0 to 360 range
                                ' draws the full ellipse. Its box is the centre minus the radii,
                                ' with width and height twice the radii.
                                If viewportstartangle = -999999 Or (viewportstartangle = 0 And viewportendangle = 360) Then
                                    path.AddEllipse(currentviewportx - viewportdrawx, currentviewporty - viewportdrawy, viewportdrawx * 2, viewportdrawy * 2)
                                Else
                                    ' Angles are made relative to $ANGBASE and, when $ANGDIR is 1,
                                    ' mirrored as 360 − a. The sweep wraps across zero: start 350
                                    ' and end 10 give 10 + 360 − 350 = 20 degrees.
                                    viewportstartangle -= angbase
                                    viewportendangle -= angbase
                                    If angdir = 1 Then
                                        viewportstartangle = 360 - viewportstartangle
                                        viewportendangle = 360 - viewportendangle
                                    End If
                                    If viewportendangle > viewportstartangle Then
                                        drawangle = viewportendangle - viewportstartangle
                                    Else
                                        drawangle = (viewportendangle + 360) - viewportstartangle
                                    End If
                                    path.AddArc(currentviewportx - viewportdrawx, currentviewporty - viewportdrawy, viewportdrawx * 2, viewportdrawy * 2, viewportstartangle, drawangle)
                                End If
                                ' Only rotations off the axes need a matrix; multiples of 90 were
                                ' already folded into the two radii when code 40 was read.
                                If EntityMode = 4 AndAlso viewportdrawxrot <> 0 And viewportdrawxrot Mod 90 <> 0 Then
                                    mat.RotateAt(viewportdrawxrot, New PointF(currentviewportx, currentviewporty))
                                End If
                            ElseIf EntityMode = 6 Then
                                ' The previous family is disposed before a new one is chosen, and
                                ' every path through the Try leaves drawfont holding a newly
                                ' created family.
                                drawfont.Dispose()
                                Try
                                    ' An inline "\f" font name wins over the style table;
                                    ' otherwise the code 7 style name is looked up in stylenames. A
                                    ' missing style gives index −1 and, like any bad font name,
                                    ' falls back to Arial.
                                    If Strings.Left(fontstyle, 2) = "\f" Then
                                        drawfont = New FontFamily(Strings.Right(fontstyle, Len(fontstyle) - 2))
                                        fontstyle = ""
                                    Else
                                        drawfont = New FontFamily(stylefonts(Array.IndexOf(stylenames, fontface)))
                                    End If
                                Catch ex As Exception
                                    drawfont = New FontFamily("Arial")
                                End Try

                                Try
                                    ' Text is placed at its insertion point, converted to an
                                    ' integer Point, with the height from code 40 as em size; if
                                    ' this call throws, it is retried with the Italic style.
                                    path.AddString(textcontentgen, drawfont, textfontstyle, storedviewporty, New Point(currentviewportx, currentviewporty), StringFormat.GenericDefault)
                                Catch ex As Exception
                                    path.AddString(textcontentgen, drawfont, System.Drawing.FontStyle.Italic, storedviewporty, New Point(currentviewportx, currentviewporty), StringFormat.GenericDefault)
                                End Try

                                ' GDI+ lays text out with y growing downward. This matrix maps y
                                ' to 2·cy + h − y, flipping the glyphs about the middle of their
                                ' box: with cy = 10 and h = 2, y = 10 becomes 12 and y = 12
                                ' becomes 10, so the text stays in place but reads the right way
                                ' up once y points upward.
                                path.Transform(New System.Drawing.Drawing2D.Matrix(1, 0, 0, -1, 0, (currentviewporty * 2) + storedviewporty))
                            Else
                                ' Exactly four control points form one cubic Bezier, and a single
                                ' point is also passed to AddBeziers. Any other count becomes a
                                ' cardinal spline with tension 0.5, closed when code 70 was
                                ' exactly 1.
                                If vertexlist.Count = 4 Or vertexlist.Count - 1 = 0 Then
                                    path.AddBeziers(vertexlist.ToArray)
                                Else
                                    If Not splinefit Then
                                        path.AddCurve(vertexlist.ToArray, 0.5)
                                    Else
                                        path.AddClosedCurve(vertexlist.ToArray, 0.5)
                                    End If
                                End If
                            End If
                            ' The Reverse paths option reverses the point order before flattening,
                            ' changing the direction in which each shape is traced.
                            If ReverseDXFPathsToolStripMenuItem.Checked Then
                                path.Reverse()
                            End If
                            ' Flatten replaces curves with straight pieces within 0.05 units and
                            ' applies mat, which holds the ellipse rotation or nothing.
                            path.Flatten(mat, 0.05)
                            lastX = -999999
                            lastY = -999999
                            pathstartx = -999999
                            pathstarty = -999999
                            Dim pp() As PointF = path.PathPoints()
                            ' Point types tell where each figure starts and whether it closes,
                            ' which keeps separate figures such as individual glyphs from being
                            ' joined.
                            Dim pt() As Byte = path.PathTypes()
                            If pp.Length > 0 Then
                                For pt1 As Integer = 0 To pp.Length - 1
                                    last3dX = pp(pt1).X
                                    last3dY = pp(pt1).Y
                                    If last3dX > maxx Then maxx = last3dX
                                    If last3dY > maxy Then maxy = last3dY
                                    If last3dX < minx Then minx = last3dX
                                    If last3dY < miny Then miny = last3dY
                                    ' A Start point begins a new figure: it is remembered as that
                                    ' figure's origin and breaks the chain, so no segment links it
                                    ' to the previous figure.
                                    If pt(pt1) = PathPointType.Start Then
                                        pathstartx = last3dX
                                        pathstarty = last3dY
                                        lastX = -999999
                                        lastY = -999999
                                    End If
                                    If lastX > -999999 Then
                                        If ReverseDXFSegmentsToolStripMenuItem.Checked Then
                                            DXFPoints.Add(lastX.ToString("0.00") & "," & lastY.ToString("0.00") & "," & last3dX.ToString("0.00") & "," & last3dY.ToString("0.00") & "," & linetypegen.ToString)
                                        Else
                                            DXFPoints.Add(last3dX.ToString("0.00") & "," & last3dY.ToString("0.00") & "," & lastX.ToString("0.00") & "," & lastY.ToString("0.00") & "," & linetypegen.ToString)
                                        End If
                                    End If
                                    ' A type above 127 has the CloseSubpath bit (0x80) set, so a
                                    ' segment back to the figure's start is added to close it, as
                                    ' for a full circle or a glyph outline.
                                    If pt(pt1) > 127 Then
                                        If ReverseDXFSegmentsToolStripMenuItem.Checked Then
                                            DXFPoints.Add(last3dX.ToString("0.00") & "," & last3dY.ToString("0.00") & "," & pathstartx.ToString("0.00") & "," & pathstarty.ToString("0.00") & "," & linetypegen.ToString)
                                        Else
                                            DXFPoints.Add(pathstartx.ToString("0.00") & "," & pathstarty.ToString("0.00") & "," & last3dX.ToString("0.00") & "," & last3dY.ToString("0.00") & "," & linetypegen.ToString)
                                        End If
                                    End If
                                    lastX = last3dX
                                    lastY = last3dY
                                Next
                            End If

                            ' Every per-shape value returns to its sentinel or default, and
                            ' EntityMode 0 keeps this shape from being written a second time.
                            lastX = -999999
                            lastY = -999999
                            last3dX = -999999
                            last3dY = -999999
                            viewportstartangle = -999999
                            viewportendangle = -999999
                            viewportdrawxrot = 0
                            EntityMode = 0
                            linetypegen = 0
                            mat.Dispose()
                            path.Dispose()
                            splinefit = False
                            vertexlist.Clear()
                        End If
                        ' LINE, LWPOLYLINE and POLYLINE also clear the coordinate slots, because
                        ' their branches test those slots to know when a point is complete. Any
                        ' unknown type sets mode 0, so its codes are ignored until the next code
                        ' 0.
                        If UCase(value) = "LINE" Then
                            polylineclosure = False
                            storedviewportx = -999999
                            storedviewporty = -999999
                            currentviewportx = -999999
                            currentviewporty = -999999
                            pathstartx = -999999
                            pathstarty = -999999
                            linetypegen = 0
                            EntityMode = 1
                        ElseIf UCase(value) = "LWPOLYLINE" Then
                            polylineclosure = False
                            storedviewportx = -999999
                            storedviewporty = -999999
                            currentviewportx = -999999
                            currentviewporty = -999999
                            pathstartx = -999999
                            pathstarty = -999999
                            linetypegen = 0
                            EntityMode = 2
                        ElseIf (UCase(value) = "CIRCLE" Or UCase(value) = "ARC") Then
                            polylineclosure = False
                            linetypegen = 0
                            EntityMode = 3
                        ElseIf (UCase(value) = "ELLIPSE") Then
                            polylineclosure = False
                            linetypegen = 0
                            EntityMode = 4
                        ElseIf UCase(value) = "SPLINE" Then
                            polylineclosure = False
                            linetypegen = 0
                            EntityMode = 5
                            vertexlist.Clear()
                        ElseIf (UCase(value) = "TEXT" Or UCase(value) = "MTEXT") Then
                            ' Text, POLYLINE and bulges only raise flags during parsing; the
                            ' matching warnings appear once, after the loop.
                            textelementsincluded = True
                            polylineclosure = False
                            linetypegen = 0
                            EntityMode = 6
                            ' STANDARD is the style name looked up when the text supplies no code
                            ' 7.
                            fontface = "STANDARD"
                        ElseIf UCase(value) = "POLYLINE" Then
                            complexentitiesincluded = True
                            polylineclosure = False
                            storedviewportx = -999999
                            storedviewporty = -999999
                            currentviewportx = -999999
                            currentviewporty = -999999
                            pathstartx = -999999
                            pathstarty = -999999
                            linetypegen = 0
                            EntityMode = 7
                        Else
                            EntityMode = 0
                            polylineclosure = False
                            linetypegen = 0
                        End If
                        ' Bulge, closed flag and closure point belong to one entity and must not
                        ' leak into the next.
                        bulge = 0
                        polylineclosed = False
                        invertex = False
                        possibleclosureX = -999999
                        possibleclosureY = -999999
                    End If

                    ' LINE: a segment is written as soon as both endpoints are known. The slots
                    ' are then cleared so later codes of the same entity cannot write it again.
                    If EntityMode = 1 Then
                        If j = 62 Then linetypegen = Val(value)
                        If j = 10 Then
                            currentviewportx = CDbl(value) * DXFScaleFactor
                        End If
                        If j = 20 Then
                            currentviewporty = CDbl(value) * DXFScaleFactor
                        End If
                        If j = 11 Then
                            storedviewportx = CDbl(value) * DXFScaleFactor
                        End If
                        If j = 21 Then
                            storedviewporty = CDbl(value) * DXFScaleFactor
                        End If
                        If currentviewportx > -999999 And currentviewporty > -999999 And storedviewportx > -999999 And storedviewporty > -999999 Then
                            DXFPoints.Add(currentviewportx.ToString("0.00") & "," & currentviewporty.ToString("0.00") & "," & storedviewportx.ToString("0.00") & "," & storedviewporty.ToString("0.00") & "," & linetypegen.ToString)

                            If currentviewportx > maxx Then maxx = currentviewportx
                            If storedviewportx > maxx Then maxx = storedviewportx
                            If currentviewporty > maxy Then maxy = currentviewporty
                            If storedviewporty > maxy Then maxy = storedviewporty
                            If currentviewportx < minx Then minx = currentviewportx
                            If storedviewportx < minx Then minx = storedviewportx
                            If currentviewporty < miny Then miny = currentviewporty
                            If storedviewporty < miny Then miny = storedviewporty

                            currentviewportx = -999999
                            currentviewporty = -999999
                            storedviewportx = -999999
                            storedviewporty = -999999
                        End If
                    ElseIf EntityMode = 2 Then
                        If j = 62 Then linetypegen = Val(value)
                        ' In LWPOLYLINE a bulge follows the vertex it belongs to, so it shapes the
                        ' segment ending at the next vertex and is then cleared. With Ignore
                        ' bulges on, every segment is straight.
                        If j = 42 AndAlso Not IgnoreBulgesToolStripMenuItem.Checked Then
                            bulgeexists = True
                            bulge = CSng(Val(value))
                        End If
                        If j = 70 Then
                            ' Bit 1 of code 70 marks a closed polyline: 1 or 129 close it, while 0
                            ' or 128 do not.
                            If Val(value) Mod 2 = 1 Then
                                polylineclosed = True
                            Else
                                polylineclosed = False
                            End If
                        End If
                        If j = 10 Then
                            storedviewportx = CDbl(value) * DXFScaleFactor
                        End If
                        If j = 20 Then
                            storedviewporty = CDbl(value) * DXFScaleFactor
                        End If
                        ' A vertex is complete once both coordinates are read. The first one only
                        ' marks the chain as started and is kept in lastX/lastY; each later one
                        ' writes a segment from the previous vertex held in currentviewportx/y.
                        If storedviewportx > -999999 And storedviewporty > -999999 Then
                            If polylineclosure Then
                                If bulge = 0 Then
                                    DXFPoints.Add(currentviewportx.ToString("0.00") & "," & currentviewporty.ToString("0.00") & "," & storedviewportx.ToString("0.00") & "," & storedviewporty.ToString("0.00") & "," & linetypegen.ToString)
                                    ' On the first straight segment, lastX/lastY still hold the
                                    ' first vertex, which becomes the target of the closing
                                    ' segment written at the next code 0.
                                    If possibleclosureX = -999999 Then possibleclosureX = lastX
                                    If possibleclosureY = -999999 Then possibleclosureY = lastY
                                Else
                                    If bulge > 0 Then
                                        bulgeclockwise = True
                                    Else
                                        bulgeclockwise = False
                                    End If
                                    ' Same bulge-to-arc conversion as the closing case at code 0,
                                    ' here between the previous and the current vertex.
                                    bulgeincludedangle = 4 * Math.Atan(bulge)
                                    bulgelinelength = PointDistance(New PointF(currentviewportx, currentviewporty), New PointF(storedviewportx, storedviewporty))
                                    bulgeradius = System.Math.Abs(bulgelinelength / 2 / Math.Cos((bulgeincludedangle / 2) - (Math.PI / 2)))
                                    drawcurve = DrawArc(New PointF(currentviewportx, currentviewporty), New PointF(storedviewportx, storedviewporty), bulgeradius, bulgeclockwise, bulgestartdegree, bulgestopdegree)
                                    If drawcurve Then
                                        lastX = -999999
                                        lastY = -999999
                                        last3dX = -999999
                                        last3dY = -999999
                                        Dim bpath1 As GraphicsPath = New GraphicsPath
                                        Dim bmat1 As Matrix = New Matrix
                                        bmat1.Translate(0, 0)
                                        bpath1.AddArc(rCircle, bulgestartdegree, bulgestopdegree)
                                        bpath1.Flatten(bmat1, 0.05)
                                        Dim pp1() As PointF = bpath1.PathPoints()
                                        If pp1.Length > 0 Then
                                            For pt1 As Integer = 0 To pp1.Length - 1
                                                last3dX = pp1(pt1).X
                                                last3dY = pp1(pt1).Y
                                                If last3dX > maxx Then maxx = last3dX
                                                If last3dY > maxy Then maxy = last3dY
                                                If last3dX < minx Then minx = last3dX
                                                If last3dY < miny Then miny = last3dY
                                                If lastX > -999999 Then
                                                    If ReverseDXFSegmentsToolStripMenuItem.Checked Then
                                                        DXFPoints.Add(lastX.ToString("0.00") & "," & lastY.ToString("0.00") & "," & last3dX.ToString("0.00") & "," & last3dY.ToString("0.00") & "," & linetypegen.ToString)
                                                    Else
                                                        DXFPoints.Add(last3dX.ToString("0.00") & "," & last3dY.ToString("0.00") & "," & lastX.ToString("0.00") & "," & lastY.ToString("0.00") & "," & linetypegen.ToString)
                                                    End If
                                                    ' The first point written fixes possibleclosure, so
                                                    ' a polyline that begins with an arc still closes
                                                    ' back to the point where it started.
                                                    If possibleclosureX = -999999 Then possibleclosureX = lastX
                                                    If possibleclosureY = -999999 Then possibleclosureY = lastY
                                                End If
                                                lastX = last3dX
                                                lastY = last3dY
                                            Next
                                            If possibleclosureX = -999999 Then possibleclosureX = lastX
                                            If possibleclosureY = -999999 Then possibleclosureY = lastY
                                        End If
                                        'Finished adding element
                                        lastX = -999999
                                        lastY = -999999
                                        last3dX = -999999
                                        last3dY = -999999
                                        bmat1.Dispose()
                                        bpath1.Dispose()
                                        vertexlist.Clear()
                                    Else
                                        DXFPoints.Add(currentviewportx.ToString("0.00") & "," & currentviewporty.ToString("0.00") & "," & storedviewportx.ToString("0.00") & "," & storedviewporty.ToString("0.00") & "," & linetypegen.ToString)
                                    End If
                                    ' Each bulge applies to one segment only.
                                    bulge = 0
                                End If
                                If currentviewportx > maxx Then maxx = currentviewportx
                                If storedviewportx > maxx Then maxx = storedviewportx
                                If currentviewporty > maxy Then maxy = currentviewporty
                                If storedviewporty > maxy Then maxy = storedviewporty
                                If currentviewportx < minx Then minx = currentviewportx
                                If storedviewportx < minx Then minx = storedviewportx
                                If currentviewporty < miny Then miny = currentviewporty
                                If storedviewporty < miny Then miny = storedviewporty
                                ' last3dX/Y track the latest vertex; the closing segment at code 0
                                ' starts from here.
                                last3dX = storedviewportx
                                last3dY = storedviewporty
                            Else
                                polylineclosure = True
                                lastX = storedviewportx
                                lastY = storedviewporty
                            End If
                            ' The current vertex becomes the previous one for the next segment.
                            currentviewportx = storedviewportx
                            currentviewporty = storedviewporty
                            storedviewportx = -999999
                            storedviewporty = -999999
                        End If
                    ElseIf EntityMode = 7 Then
                        If j = 62 Then linetypegen = Val(value)
                        If j = 42 AndAlso Not IgnoreBulgesToolStripMenuItem.Checked Then
                            bulgeexists = True
                            bulge = CSng(Val(value))
                        End If
                        If j = 70 AndAlso Not invertex Then
                            If Val(value) Mod 2 = 1 Then
                                polylineclosed = True
                            Else
                                polylineclosed = False
                            End If
                        End If
                        If j = 10 Then
                            storedviewportx = CDbl(value) * DXFScaleFactor
                        End If
                        If j = 20 Then
                            storedviewporty = CDbl(value) * DXFScaleFactor
                        End If
                        ' In the usual layout, the first coordinate pair is the POLYLINE entity's
                        ' own point and only fills pathstart. The second pair, the first VERTEX,
                        ' starts the chain in lastX/lastY, and each later vertex writes a straight
                        ' segment from the one before. A stored bulge affects only the closing
                        ' segment.
                        If storedviewportx > -999999 And storedviewporty > -999999 Then
                            If polylineclosure Then
                                DXFPoints.Add(currentviewportx.ToString("0.00") & "," & currentviewporty.ToString("0.00") & "," & storedviewportx.ToString("0.00") & "," & storedviewporty.ToString("0.00") & "," & linetypegen.ToString)
                                If currentviewportx > maxx Then maxx = currentviewportx
                                If storedviewportx > maxx Then maxx = storedviewportx
                                If currentviewporty > maxy Then maxy = currentviewporty
                                If storedviewporty > maxy Then maxy = storedviewporty
                                If currentviewportx < minx Then minx = currentviewportx
                                If storedviewportx < minx Then minx = storedviewportx
                                If currentviewporty < miny Then miny = currentviewporty
                                If storedviewporty < miny Then miny = storedviewporty
                                last3dX = storedviewportx
                                last3dY = storedviewporty
                            Else
                                If pathstartx = -999999 And pathstarty = -999999 Then
                                    pathstartx = storedviewportx
                                    pathstarty = storedviewporty
                                Else
                                    polylineclosure = True
                                    pathstartx = storedviewportx
                                    pathstarty = storedviewporty
                                    lastX = storedviewportx
                                    lastY = storedviewporty

                                End If
                            End If
                            currentviewportx = storedviewportx
                            currentviewporty = storedviewporty
                            storedviewportx = -999999
                            storedviewporty = -999999
                        End If
                    ElseIf EntityMode = 3 Then
                        ' CIRCLE and ARC: the centre is in 10/20, the radius in 40 is used for
                        ' both axes, and the start and end angles in degrees are in 50/51.
                        If j = 10 Then
                            currentviewportx = CDbl(value) * DXFScaleFactor
                        End If
                        If j = 20 Then
                            currentviewporty = CDbl(value) * DXFScaleFactor
                        End If
                        If j = 40 Then
                            viewportdrawx = CDbl(value) * DXFScaleFactor
                            viewportdrawy = viewportdrawx
                        End If
                        If j = 50 Then
                            viewportstartangle = value
                        End If
                        If j = 51 Then
                            viewportendangle = value
                        End If
                        If j = 62 Then linetypegen = Val(value)
                    ElseIf EntityMode = 4 Then
                        ' ELLIPSE: 11/21 is the major axis end point relative to the centre, 40
                        ' the minor-to-major ratio, and 41/42 the start and end parameters in
                        ' radians. The code 40 branch relies on 11/21 having been read already.
                        If j = 10 Then
                            currentviewportx = CDbl(value) * DXFScaleFactor
                        End If
                        If j = 20 Then
                            currentviewporty = CDbl(value) * DXFScaleFactor
                        End If
                        If j = 11 Then
                            viewportdrawx = CDbl(value) * DXFScaleFactor
                        End If
                        If j = 21 Then
                            viewportdrawy = CDbl(value) * DXFScaleFactor
                        End If
                        If j = 40 Then
                            ellipseratio = CSng(value)
                            ' The axis direction gives the rotation. Axis (0,5) with ratio 0.5
                            ' lies on an axis: rotation 90, x radius 2.5, y radius 5, no matrix.
                            ' Axis (3,4) gives rotation 53.1301, x radius 5 and y radius 2.5, and
                            ' that rotation is applied at code 0.
                            viewportdrawxrot = System.Math.Atan2(viewportdrawy, viewportdrawx) * (180 / Math.PI)
                            viewportdrawxrot = Math.Round(viewportdrawxrot, 4, MidpointRounding.AwayFromZero)
                            viewportdrawx = System.Math.Abs(Math.Round(viewportdrawx, 4, MidpointRounding.AwayFromZero))
                            viewportdrawy = System.Math.Abs(Math.Round(viewportdrawy, 4, MidpointRounding.AwayFromZero))
                            ellipseratio = System.Math.Abs(Math.Round(ellipseratio, 4, MidpointRounding.AwayFromZero))
                            If viewportdrawxrot = 0 Or viewportdrawxrot Mod 90 = 0 Then
                                If viewportdrawx = 0 Then
                                    viewportdrawx = viewportdrawy * ellipseratio
                                Else
                                    If viewportdrawy = 0 Then
                                        viewportdrawy = viewportdrawx * ellipseratio
                                    Else
                                        viewportdrawy = viewportdrawx * ellipseratio
                                    End If
                                End If
                            Else
                                viewportdrawx = System.Math.Sqrt((viewportdrawx ^ 2) + (viewportdrawy ^ 2))
                                viewportdrawy = viewportdrawx * ellipseratio
                            End If
                        End If
                        If j = 41 Then
                            ' Radians are turned into degrees, so the arc branch at code 0 handles
                            ' ellipses in the same units as ARC.
                            viewportstartangle = value * (180 / Math.PI)
                        End If
                        If j = 42 Then
                            viewportendangle = value * (180 / Math.PI)
                        End If
                        If j = 62 Then linetypegen = Val(value)
                    ElseIf EntityMode = 5 Then
                        ' SPLINE: control points arrive as code 10 then code 20. The x waits in
                        ' lastX until its y arrives, then the pair joins vertexlist; only a flag
                        ' value of exactly 1 marks the spline closed.
                        If j = 10 Then
                            lastX = CDbl(value) * DXFScaleFactor
                        End If
                        If j = 20 And Not lastX = -999999 Then
                            vertexlist.Add(New System.Drawing.PointF(lastX, CDbl(value) * DXFScaleFactor))
                            lastX = -999999
                        End If
                        If j = 70 AndAlso CDbl(value) = 1 Then
                            splinefit = True
                        End If
                        If j = 62 Then linetypegen = Val(value)
                    ElseIf EntityMode = 6 Then
                        ' Code 1 is the string. MTEXT starting with \f carries inline formatting:
                        ' the part before the first | is the font, the second ;-field minus two
                        ' characters is the height, and the third is the text.
                        ' \fArial|b0;\H2.5;Hello gives font \fArial, height 2.5 scaled and text
                        ' Hello, moves y down by the height, and no longer matches \f afterwards.
                        If j = 1 Then
                            textcontentgen = value
                        End If
                        If Strings.Left(textcontentgen, 2) = "\f" Then 'Includes specific font information
                            Try
                                fontstyle = (textcontentgen.Split("|"c))(0)
                                Dim textheightcode$ = (textcontentgen.Split(";"c))(1)
                                textheightcode = Strings.Right(textheightcode, Len(textheightcode) - 2)
                                storedviewporty = Val(textheightcode) * DXFScaleFactor
                                textcontentgen = (textcontentgen.Split(";"c))(2)
                                currentviewporty -= storedviewporty
                            Catch ex As Exception
                            End Try
                        End If
                        ' Code 7 names the style that is looked up in stylenames when the text is
                        ' drawn at code 0.
                        If j = 7 Then
                            fontface = value
                        End If
                        If j = 10 Then currentviewportx = CDbl(value) * DXFScaleFactor
                        If j = 20 Then currentviewporty = CDbl(value) * DXFScaleFactor
                        If j = 40 Then storedviewporty = CDbl(value) * DXFScaleFactor
                        If j = 50 Then viewportdrawxrot = value
                        If j = 62 Then linetypegen = Val(value)
                        If j = 71 Then textingmirror = CSng(value)

                    End If

                End If
            Next

            ' Each warning is shown at most once per import and never in silent mode.
            If textelementsincluded AndAlso Not SilentModeToolStripMenuItem.Checked Then MessageBox.Show("Text entities were detected, recommend converting to exploded polylines. Results may not be as expected.", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            If complexentitiesincluded AndAlso Not SilentModeToolStripMenuItem.Checked Then MessageBox.Show("Complex or 3D vertex entities were detected, recommend converting to exploded polylines. Results may not be as expected.", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            If bulgeexists AndAlso Not SilentModeToolStripMenuItem.Checked Then MessageBox.Show("Entities with bulge parameters were detected, recommend exploding path. Results may not be as expected.", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            ' Post-processing on the finished list: origin relocation is skipped while
            ' matchdxf2sketch is set, optimisation runs only when chosen, then the list is drawn
            ' and handed to DXF2GCode.
            If RelocateOriginToolStripMenuItem.Checked AndAlso Not matchdxf2sketch Then
                DXFRelocateOrigin()
            End If
            If DXFOptimizerToolStripMenuItem.Checked Then
                OptimizeDXF()
            End If
            drawDXF()
            DXF2GCode()
        Catch ex As Exception
            ' Any failure in parsing or post-processing ends here with one generic message, and
            ' DXFPoints and the bounds keep whatever was produced before it.
            MessageBox.Show("Invalid format.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
