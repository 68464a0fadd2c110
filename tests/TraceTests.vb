Imports System.Text.RegularExpressions

Public Class TraceTests

    ' J21: Trace Image, a click on each of two black squares (and one on the white around them, which adds
    ' nothing), then Trace Image again: two outlines and their G-code. AutoZoom shows the picture scaled, so
    ' the clicks are mapped back to its pixels.
    <Fact>
    Public Sub ManualTraceOfTwoSquares()
        Prepare(Picture(200, 100, Sub(g)
                                      g.FillRectangle(Brushes.Black, 20, 20, 30, 30)
                                      g.FillRectangle(Brushes.Black, 120, 40, 40, 20)
                                  End Sub))
        Run(Sub()
                If Not F1.AutoZoomToolStripMenuItem1.Checked Then F1.ToolStripButton9.PerformClick()
                F1.TraceImageToolStripMenuItem.PerformClick()
                Dim k As Double = F1.PBOriginal.ClientSize.Width / 200
                For Each p In {New Point(35, 35), New Point(140, 50), New Point(5, 30)}
                    CallPrivate(F1, "PBOriginal_MouseDown", F1.PBOriginal, New MouseEventArgs(MouseButtons.Left, 1, CInt(p.X * k), CInt(p.Y * k), 0))
                Next
                F1.TraceImageToolStripMenuItem.PerformClick()
                F1.ToolStripButton9.PerformClick()
            End Sub)
        Assert.Equal({"20,20;20,50;50,20;50,50", "120,40;120,60;160,40;160,60"}, Polygons.Select(Function(p) Corners(p)))
        Assert.Equal({"2,5;2,8;5,5;5,8", "12,4;12,6;16,4;16,6"}, Shapes.Select(Function(s) Corners(String.Join(";", s))))
        Assert.True(Run(Function() CBool(GetField(F1, "ImageTraced")) And F1.LinesGenerated And Not CBool(GetField(F1, "TraceMode"))))
    End Sub

    ' J22: Auto Trace of a black ring (radii 15 and 30 around the middle of a 100 x 100 picture) gives its outer
    ' and inner outlines, cut at 0.1 mm a pixel around the middle (5,5) of the 10 x 10 mm output, Y counted up.
    <Fact>
    Public Sub AutoTraceOfRing()
        Prepare(Ring())
        Run(Sub() F1.AutoTraceToolStripMenuItem.PerformClick())
        Assert.Equal(2, Polygons.Count)
        Dim shp = Shapes()
        Assert.Equal(2, shp.Count)
        Assert.Equal({"2..8 x 2..8", "3.5..6.5 x 3.5..6.5"}, shp.Select(Function(s) Bounds(s)).OrderBy(Function(b) b.Length))
        Assert.All(shp, Sub(s) Assert.Equal(s.First, s.Last))
        ' Hatched, the rows through the hole (3.5..6.5 mm) stop at it: none crosses its middle.
        Prepare(Ring())
        Run(Sub()
                F1.SketchPseudoFilledToolStripMenuItem.Checked = True
                F1.AutoTraceToolStripMenuItem.PerformClick()
            End Sub)
        Dim rows = Shapes().Where(Function(s) s.Count = 2 AndAlso Val(s(0).Split(","c)(1)) > 3.5 AndAlso Val(s(0).Split(","c)(1)) < 6.5).ToList
        Assert.NotEmpty(rows)
        Assert.DoesNotContain(rows, Function(s) Math.Min(Val(s(0)), Val(s(1))) < 5 AndAlso Math.Max(Val(s(0)), Val(s(1))) > 5)
    End Sub

    ' A manual trace click gives the innermost outline around the clicked pixel: on the ring its outer
    ' outline, in its hole the hole's.
    <Fact>
    Public Sub ManualTraceClickInRing()
        Prepare(Ring())
        Run(Sub()
                F1.TraceImageToolStripMenuItem.PerformClick()
                For Each p In {New Point(25, 50), New Point(50, 50)}
                    CallPrivate(F1, "PBOriginal_MouseDown", F1.PBOriginal, New MouseEventArgs(MouseButtons.Left, 1, p.X, p.Y, 0))
                Next
                F1.TraceImageToolStripMenuItem.PerformClick()
            End Sub)
        Assert.Equal({"20..80 x 20..80", "35..65 x 35..65"}, Polygons.Select(Function(p) Bounds(p.Split({";"c}, StringSplitOptions.RemoveEmptyEntries).ToList)))
    End Sub

    ' Hatch (Sketch (Hatch)) of a traced square: the hatch lines are cut from their first point to their
    ' second, never to the 0,0 padding; Exclude Outline leaves the outline out, and without it the outline is
    ' cut as well.
    <Fact>
    Public Sub HatchOfTracedOutline()
        Prepare(Picture(100, 100, Sub(g) g.FillRectangle(Brushes.Black, 20, 20, 40, 40)))
        Run(Sub()
                F1.SketchPseudoFilledToolStripMenuItem.Checked = True
                F1.ExcludeOutlineToolStripMenuItem.Checked = True
                F1.AutoTraceToolStripMenuItem.PerformClick()
            End Sub)
        Assert.Equal(5, Polygons.Count)
        Dim shp = Shapes()
        Assert.Equal(4, shp.Count)
        ' Each hatch line runs across the square (2..6 mm) at one Y.
        Assert.All(shp, Sub(s)
                            Assert.Equal(2, s.Count)
                            Assert.All(s, Sub(p) Assert.InRange(Val(p), 2, 6))
                            Assert.InRange(Math.Abs(Val(s(0)) - Val(s(1))), 3.8, 4)
                        End Sub)
        Assert.Equal({"7", "6", "5", "4"}, shp.Select(Function(s) s(0).Split(","c)(1)))
        Run(Sub()
                F1.ExcludeOutlineToolStripMenuItem.Checked = False
                F1.GenerateTraceGCode()
            End Sub)
        Assert.Equal("2..6 x 4..8", Bounds(Shapes()(0)))
        Assert.Equal(5, Shapes.Count)
        ' Ticked only after the trace, Sketch (Hatch) gives the same program at Control Laser.
        Dim before = Run(Function() New List(Of String)(F1.FileLines))
        Prepare(Picture(100, 100, Sub(g) g.FillRectangle(Brushes.Black, 20, 20, 40, 40)))
        Run(Sub()
                F1.AutoTraceToolStripMenuItem.PerformClick()
                F1.SketchPseudoFilledToolStripMenuItem.PerformClick()
                F1.ControlLaserToolStripMenuItem.PerformClick()
                ValleRio.My.MyProject.Forms.Form3.Close()
            End Sub)
        Assert.Equal(before, Run(Function() F1.FileLines))
        ' Diagonal Lines turned to "\" by a right-click: a line whose last sample alone lies inside (in the
        ' one-pixel bar right of the rectangle) adds no segment to a point far off the picture.
        Prepare(Picture(100, 100, Sub(g)
                                      g.FillRectangle(Brushes.Black, 20, 20, 30, 40)
                                      g.FillRectangle(Brushes.Black, 59, 20, 1, 40)
                                  End Sub))
        Dim turn = Sub() CallPrivate(F1, "DiagonalLinesToolStripMenuItem_MouseDown", F1.DiagonalLinesToolStripMenuItem, New MouseEventArgs(MouseButtons.Right, 1, 0, 0, 0))
        Run(Sub()
                F1.SketchPseudoFilledToolStripMenuItem.Checked = True
                F1.DiagonalLinesToolStripMenuItem.PerformClick()
                turn()
                F1.AutoTraceToolStripMenuItem.PerformClick()
                turn()
            End Sub)
        Assert.All(Polygons, Sub(p) Assert.All(p.Split({";"c, ","c}, StringSplitOptions.RemoveEmptyEntries), Sub(v) Assert.InRange(Val(v), 0, 100)))
    End Sub

    ' A picture with a white background, drawn by the test.
    Private Function Picture(ByVal w As Integer, ByVal h As Integer, ByVal draw As Action(Of Graphics)) As Bitmap
        Dim bmp As New Bitmap(w, h)
        Using g = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            draw(g)
        End Using
        Return bmp
    End Function

    ' A black ring, radii 15 and 30 around the middle of a 100 x 100 picture.
    Private Function Ring() As Bitmap
        Dim bmp As New Bitmap(100, 100)
        For x = 0 To 99
            For y = 0 To 99
                Dim d As Double = Math.Sqrt((x + 0.5 - 50) ^ 2 + (y + 0.5 - 50) ^ 2)
                bmp.SetPixel(x, y, If(d >= 15 And d <= 30, Color.Black, Color.White))
            Next
        Next
        Return bmp
    End Function

    ' Opens the picture through File > Open Image in B/W image mode at 0.1 mm a pixel, shown 1:1, with plain
    ' vector output options.
    Private Sub Prepare(ByVal bmp As Bitmap)
        Dim file = Path.Combine(TempDir(), "trace.png")
        bmp.Save(file, Imaging.ImageFormat.Png)
        Run(Sub()
                For Each f In {"SketchMode", "VectorMode", "TraceMode", "ImageTraced", "SketchPlus", "matchdxf2sketch"}
                    SetField(F1, f, False)
                Next
                SetField(F1, "repeats", 0)
                F1.Resolution = 0.1
                F1.Threshold = 0.5
                F1.LaserMin = 10
                F1.LaserMax = 900
                F1.FeedRate2 = 3000
                F1.FeedRate3 = 600
                If F1.AutoZoomToolStripMenuItem1.Checked Then F1.ToolStripButton9.PerformClick()
                For Each m In {F1.SketchPseudoFilledToolStripMenuItem, F1.ExcludeOutlineToolStripMenuItem, F1.VerticalLinesToolStripMenuItem,
                               F1.DiagonalLinesToolStripMenuItem, F1.CrossHatchToolStripMenuItem, F1.NarrowSpacingToolStripMenuItem,
                               F1.WideSpacingToolStripMenuItem, F1.CustomSpacingToolStripMenuItem, F1.FilledcheckToolStripMenuItem,
                               F1.CNCModeZToolStripMenuItem, F1.CenterOriginToolStripMenuItem, F1.CornerStartPointToolStripMenuItem,
                               F1.ToolStripMenuItem1, F1.TraceImageToolStripMenuItem1, F1.DisableImageAdjustmentsToolStripMenuItem}
                    m.Checked = False
                Next
                F1.TraceImageToolStripMenuItem.Checked = False
            End Sub)
        Answer(file)
        Run(Sub()
                F1.OpenToolStripMenuItem.PerformClick()
                F1.BW1bitToolStripMenuItem.PerformClick()
            End Sub)
    End Sub

    Private Function Polygons() As List(Of String)
        Return Run(Function() New List(Of String)(CType(GetField(F1, "PolygonS"), List(Of String))))
    End Function

    ' The G-code's cut paths: each a travel (at LaserMin, FeedRate2) to its first point and cuts (at LaserMax,
    ' FeedRate3) through the rest, as "x,y" in mm.
    Private Function Shapes() As List(Of List(Of String))
        Dim all As New List(Of List(Of String))
        For Each l In Run(Function() New List(Of String)(F1.FileLines))
            Dim m = Regex.Match(l, "^(G01 )?X(\S+) Y(\S+) M03 S(\d+) F(\d+)$")
            If Not m.Success Then Continue For
            If m.Groups(1).Success Then
                Assert.Equal("10 3000", m.Groups(4).Value & " " & m.Groups(5).Value)
                all.Add(New List(Of String))
            Else
                Assert.Equal("900 600", m.Groups(4).Value & " " & m.Groups(5).Value)
            End If
            all.Last.Add(m.Groups(2).Value & "," & m.Groups(3).Value)
        Next
        Return all
    End Function

    ' The distinct points of "x,y;x,y;…", sorted.
    Private Function Corners(ByVal s As String) As String
        Return String.Join(";", s.Split({";"c}, StringSplitOptions.RemoveEmptyEntries).Distinct.OrderBy(Function(p) p))
    End Function

    Private Function Bounds(ByVal pts As List(Of String)) As String
        Dim xs = pts.Select(Function(p) Val(p.Split(","c)(0))), ys = pts.Select(Function(p) Val(p.Split(","c)(1)))
        Return xs.Min & ".." & xs.Max & " x " & ys.Min & ".." & ys.Max
    End Function

End Class
