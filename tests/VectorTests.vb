' Vector jobs: DXF, PLT, Gerber and PDF imports, the sample drawings and the DXF options, driven
' through the menu items on files the tests write.
Public Class VectorTests

    ' Puts the DXF options and the numbers DXF2GCode reads back to the program's defaults.
    Private Sub Defaults()
        Run(Sub()
                For Each m In {F1.RelocateOriginToolStripMenuItem, F1.DXFOptimizerToolStripMenuItem, F1.ReverseDXFPathsToolStripMenuItem,
                               F1.OverrideDXFUnitsToolStripMenuItem, F1.ForceConversionToolStripMenuItem, F1.IgnoreBulgesToolStripMenuItem,
                               F1.DXFColorsForFeedRateToolStripMenuItem, F1.UseAbsoluteToolStripMenuItem, F1.SkipMinimumPowerToolStripMenuItem,
                               F1.CenterOriginToolStripMenuItem, F1.LowerRightToolStripMenuItem, F1.UpperLeftToolStripMenuItem,
                               F1.UpperRightToolStripMenuItem, F1.CNCModeZToolStripMenuItem, F1.ToolStripMenuItem1,
                               F1.VectorFeedRateToolStripMenuItem, F1.ChangeStartPointToolStripMenuItem, F1.UseLayersToolStripMenuItem,
                               F1.AutoZoomToolStripMenuItem1}
                    m.Checked = False
                Next
                F1.ReverseDXFSegmentsToolStripMenuItem.Checked = True
                F1.SilentModeToolStripMenuItem.Checked = True
                F1.GBRLoadDrill.Checked = True
                F1.LaserMin = 0
                F1.LaserMax = 255
                F1.FeedRate3 = 1000
                F1.FeedRate2 = 2000
                F1.Resolution = 0.2
                SetField(F1, "repeats", 0)
            End Sub)
    End Sub

    ' Writes a DXF whose ENTITIES section holds the given code/value pairs, separated by spaces.
    Private Function Dxf(ByVal name As String, ByVal entities As String, Optional ByVal header As String = "") As String
        Dim f = Path.Combine(TempDir(), name & ".dxf")
        Dim body = If(header = "", "", "0 SECTION 2 HEADER " & header & " 0 ENDSEC ") & "0 SECTION 2 ENTITIES " & entities & " 0 ENDSEC 0 EOF"
        File.WriteAllLines(f, body.Split(" "c))
        Return f
    End Function

    Private Function Line(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, Optional ByVal colour As String = "") As String
        Return "0 LINE 8 0 " & If(colour = "", "", "62 " & colour & " ") & "10 " & x1 & " 20 " & y1 & " 11 " & x2 & " 21 " & y2
    End Function


    Private Sub Import(ByVal file As String)
        Answer(file)
        Run(Sub() F1.ImportDXFToolStripMenuItem.PerformClick())
    End Sub

    Private Function GCode() As List(Of String)
        Return Run(Function() F1.FileLines.ToList)
    End Function

    Private Function Points() As List(Of String)
        Return Run(Function() CType(GetField(F1, "DXFPoints"), List(Of String)).ToList)
    End Function

    Private Function Label() As String
        Return Run(Function() F1.ImageLabel.Text & " | " & F1.OutputLabel.Text)
    End Function

    Private Function Extents() As Single()
        Return Run(Function() New Single() {F1.minx, F1.miny, F1.maxx, F1.maxy})
    End Function

    ' J11: a LINE chain, a blue CIRCLE, an ARC, a closed LWPOLYLINE with a half-circle bulge and an open one.
    <Fact>
    Public Sub ImportDxfDrawsEachEntity()
        Defaults()
        Dim f = Dxf("mixed", Line(0, 0, 50, 0) & " " & Line(50, 0, 50, 50) &
                    " 0 CIRCLE 8 0 62 5 10 75 20 35 40 10" &
                    " 0 ARC 8 0 10 25 20 25 40 10 50 0 51 180" &
                    " 0 LWPOLYLINE 8 0 90 4 70 1 10 60 20 0 10 100 20 0 42 1 10 100 20 20 10 60 20 20" &
                    " 0 LWPOLYLINE 8 0 90 2 10 60 20 40 10 100 20 40")
        Dim n = Boxes.Count
        Import(f)
        Dim count = Points().Count
        Assert.True(count > 20)
        Assert.Equal("0,0 - 110,50  (mixed) | " & count & " segments / 5 shapes", Label())
        Dim g = GCode()
        Assert.Equal({"G21", "G90", "F1000", "M05", "G01 X0 Y0 F2000", "M03 S0", "X50 Y0 M03 S255 F1000", "X50 Y50 M03 S255 F1000",
                      "X85 Y35 M03 S0 F2000"}, g.Skip(9).Take(9))
        Assert.Contains("X75 Y45 M03 S102 F1000", g)
        Assert.Contains("X35 Y25 M03 S0 F2000", g)
        Assert.Contains("X25 Y35 M03 S255 F1000", g)
        Assert.Contains("X110 Y10 M03 S255 F1000", g)
        Assert.Contains("X60 Y0 M03 S255 F1000", g)
        ' The open polyline after the closed one stays open: no cut back to its start.
        Assert.Contains("X100 Y40 M03 S255 F1000", g)
        Assert.DoesNotContain("X60 Y40 M03 S255 F1000", g)
        Assert.Equal({"M03 S0", "M05", "G00 X0 Y0 F2000"}, g.Skip(g.Count - 3))
        Assert.DoesNotContain(Boxes.Skip(n), Function(b) b.Contains("Invalid format."))
        ' The preview, at 1 px/mm, has DXF Y upward: the line along y 0 is the bottom row.
        Dim view = Run(Function() New Bitmap(F1.PBOriginal.BackgroundImage))
        Assert.Equal(255, view.GetPixel(25, view.Height - 1).A)
        Assert.Equal(0, view.GetPixel(25, 0).A)
        ' A closed POLYLINE whose vertices carry their own flag 70 (32, 3D vertex) keeps its closing edge.
        Import(Dxf("poly", "0 POLYLINE 8 0 66 1 10 0 20 0 70 1 0 VERTEX 8 0 10 0 20 0 70 32 0 VERTEX 8 0 10 30 20 0 70 32" &
                   " 0 VERTEX 8 0 10 30 20 30 70 32 0 SEQEND"))
        Assert.Equal({"0.00,0.00,30.00,0.00,0", "30.00,0.00,30.00,30.00,0", "30.00,30.00,0.00,0.00,0"}, Points())
    End Sub

    ' The bulge picks the side and size of the arc: its sagitta is bulge times half the chord, on the
    ' right of the chord for a positive (counter-clockwise) bulge, and past the centre for |bulge| > 1.
    <Fact>
    Public Sub BulgeSetsArcSideAndSize()
        Defaults()
        For Each c In {New Single() {1, 0, -20, 40, 0}, New Single() {-1, 0, 0, 40, 20}, New Single() {0.5, 0, -10, 40, 0},
                       New Single() {-0.5, 0, 0, 40, 10}, New Single() {2, -5, -40, 45, 0}}
            Import(Dxf("bulge", "0 LWPOLYLINE 8 0 90 2 70 0 10 0 20 0 42 " & c(0) & " 10 40 20 0"))
            Assert.Equal(c.Skip(1), Extents().Select(Function(v) CSng(Math.Round(v, 1))))
        Next
        ' The last vertex's bulge shapes the closing edge of a closed polyline.
        Import(Dxf("bulge", "0 LWPOLYLINE 8 0 90 3 70 1 10 0 20 0 10 40 20 0 10 40 20 20 42 1"))
        Assert.Equal({-2, 0, 40, 32}, Extents().Select(Function(v) CInt(v)))
        ' Ignore Bulges draws the chord.
        Run(Sub() F1.IgnoreBulgesToolStripMenuItem.Checked = True)
        Import(Dxf("bulge", "0 LWPOLYLINE 8 0 90 2 70 0 10 0 20 0 42 1 10 40 20 0"))
        Assert.Equal({0, 0, 40, 0}, Extents())
        Assert.Equal("X40 Y0 M03 S255 F1000", GCode().Last(Function(l) l.StartsWith("X")))
    End Sub

    ' $MEASUREMENT 0 (inches) scales by 25.4, unless Override DXF Units; Force Conversion always scales.
    <Fact>
    Public Sub UnitsFollowHeaderAndOverride()
        Defaults()
        Dim inch = Dxf("inch", Line(0, 0, 1, 1), "9 $MEASUREMENT 70 0")
        Dim mm = Dxf("mm", Line(0, 0, 1, 1), "9 $MEASUREMENT 70 1")
        Import(inch)
        Assert.Equal(25.4F, Extents()(2))
        Import(mm)
        Assert.Equal(1.0F, Extents()(2))
        Click(F1.OverrideDXFUnitsToolStripMenuItem)
        Assert.True(Run(Function() F1.OverrideDXFUnitsToolStripMenuItem.Checked))
        Import(inch)
        Assert.Equal(1.0F, Extents()(2))
        Run(Sub() F1.ForceConversionToolStripMenuItem.Checked = True)
        Import(mm)
        Assert.Equal(25.4F, Extents()(2))
        Assert.Contains("X25.4 Y25.4 M03 S255 F1000", GCode())
    End Sub

    ' DXF colours lower the power by steps of the span, or raise the feed instead; yellow is minimum
    ' power, or dropped with Skip Minimum Power.
    <Fact>
    Public Sub ColourSetsPowerOrFeed()
        Defaults()
        Dim f = Dxf("colours", String.Join(" ", {"7", "1", "6", "5", "3", "2"}.Select(Function(c, i) Line(0, i * 5, 50, i * 5, c))))
        Import(f)
        Dim cuts = Function() GCode().Where(Function(l) l.StartsWith("X50")).ToList
        Assert.Equal({"X50 Y0 M03 S255 F1000", "X50 Y5 M03 S204 F1000", "X50 Y10 M03 S153 F1000", "X50 Y15 M03 S102 F1000",
                      "X50 Y20 M03 S51 F1000", "X50 Y25 M03 S0 F1000"}, cuts())
        Run(Sub() F1.DXFColorsForFeedRateToolStripMenuItem.Checked = True)
        Import(f)
        Assert.Equal({"X50 Y0 M03 S255 F1000", "X50 Y5 M03 S255 F1200", "X50 Y10 M03 S255 F1400", "X50 Y15 M03 S255 F1600",
                      "X50 Y20 M03 S255 F1800", "X50 Y25 M03 S255 F2000"}, cuts())
        Run(Sub() F1.SkipMinimumPowerToolStripMenuItem.Checked = True)
        Import(f)
        Assert.Equal(5, cuts().Count)
    End Sub

    ' J12: File > Import PLT... gives the 100 mm square in pen 1 (black) and the diagonal in pen 3 (red).
    <Fact>
    Public Sub ImportPltGivesSquareAndPens()
        Defaults()
        Dim f = Path.Combine(TempDir(), "pens.plt")
        File.WriteAllLines(f, {"IN;", "SP1;", "PU0,0;", "PD4000,0;", "PD4000,4000;", "PD0,4000;", "PD0,0;", "SP3;", "PU1000,1000;", "PD3000,3000;"})
        Answer(f)
        Run(Sub() F1.ImportPLTHPGLToolStripMenuItem.PerformClick())
        Assert.Equal("0,0 - 100,100  (pens) | 5 segments / 2 shapes", Label())
        Assert.Equal({"0.00,0.00,100.00,0.00,7", "100.00,0.00,100.00,100.00,7", "100.00,100.00,0.00,100.00,7", "0.00,100.00,0.00,0.00,7",
                      "25.00,25.00,75.00,75.00,1"}, Points())
        Dim g = GCode()
        Assert.Contains("X100 Y100 M03 S255 F1000", g)
        Assert.Equal({"X25 Y25 M03 S0 F2000", "X75 Y75 M03 S204 F1000"}, g.Skip(g.Count - 5).Take(2))
    End Sub

    ' J13: a Gerber file with a stroke and a 2 x 1 mm pad, and a drill file with a 1.2 mm hole in the pad.
    <Fact>
    Public Sub ImportGerberWithDrill()
        Defaults()
        Dim d = TempDir()
        File.WriteAllLines(Path.Combine(d, "b.gbr"), {"%FSLAX24Y24*%", "%MOMM*%", "%ADD10C,0.5*%", "%ADD11R,2.0X1.0*%", "D10*", "X0Y0D02*",
                                                      "X300000Y0D01*", "X300000Y200000D01*", "D11*", "X150000Y100000D03*", "M02*"})
        File.WriteAllLines(Path.Combine(d, "b.drl"), {"M48", "METRIC", "T1C1.2", "T1", "X15.0Y10.0", "M30"})
        Answer(Path.Combine(d, "b.gbr"))
        Dim n = Boxes.Count
        Run(Sub() F1.ImportGBRToolStripMenuItem.PerformClick())
        Assert.DoesNotContain(Boxes.Skip(n), Function(b) b.Contains("Invalid format."))
        Assert.False(Run(Function() F1.VectorMode))
        ' The box holds the 0.5 mm strokes' edges: 30.25 mm wide (the move to 0,0 adds nothing), 20.5 mm high.
        Assert.Matches("^152px X 103px .*\| 30\.4mm X 20\.6mm$", Label())
        Dim img = Run(Function() New Bitmap(CType(GetField(F1, "LoadedImage"), Bitmap)))
        Dim y = img.Height \ 2
        ' Gerber Y grows upward: the stroke along y 0 is the bottom row.
        Assert.Equal(0, img.GetPixel(20, img.Height - 1).R)
        Assert.Equal(255, img.GetPixel(20, 0).R)
        ' Pad from x 70 to 80 is black; the hole, 6 px across at x 75, is white (0.2 mm would leave it 1 px).
        Assert.Equal(0, img.GetPixel(71, y).R)
        Assert.Equal(255, img.GetPixel(75, y).R)
        Assert.Equal(255, img.GetPixel(73, y).R)
        Assert.Equal(255, img.GetPixel(77, y).R)

        ' Attribute, aperture and polarity lines between the commands, as X2 tools write them: the strokes before
        ' them are drawn, clear polarity clears only its stroke across the 6 mm pad, the region's second contour
        ' keeps its start point, and drill T12 (after T01) with integer coordinates punches a 3 mm hole at 15,11.
        File.WriteAllLines(Path.Combine(d, "x.gbr"), {"%FSLAX24Y24*%", "%MOMM*%", "%ADD10C,0.5*%", "D10*", "X0Y0D02*", "%TO.N,GND*%",
                                                      "X300000Y0D01*", "%TD*%", "X300000Y200000D01*", "%ADD11R,6.0X6.0*%", "D11*",
                                                      "X150000Y100000D03*", "%LPC*%", "D10*", "X130000Y80000D02*", "X170000Y80000D01*",
                                                      "%LPD*%", "G36*", "X20000Y140000D02*", "X60000Y140000D01*", "X60000Y180000D01*",
                                                      "X20000Y180000D01*", "X20000Y140000D01*", "X200000Y140000D02*", "X260000Y140000D01*",
                                                      "X260000Y180000D01*", "G37*", "M02*"})
        File.WriteAllLines(Path.Combine(d, "x.drl"), {"M48", "METRIC", "T01C0.5", "T12C3.0", "%", "T12", "X150000Y110000", "M30"})
        Answer(Path.Combine(d, "x.gbr"))
        Run(Sub() F1.ImportGBRToolStripMenuItem.PerformClick())
        Assert.Matches("^152px X 103px ", Label())
        img = Run(Function() New Bitmap(CType(GetField(F1, "LoadedImage"), Bitmap)))
        ' Column 5x and row 100.75-5y for x,y in mm.
        Assert.Equal(255, img.GetPixel(0, 0).R)
        Assert.Equal(0, img.GetPixel(51, img.Height - 1).R)
        Assert.Equal(0, img.GetPixel(151, 51).R)
        Assert.Equal(0, img.GetPixel(64, 42).R)
        Assert.Equal(255, img.GetPixel(71, 61).R)
        Assert.Equal(255, img.GetPixel(79, 46).R)
        Assert.Equal(0, img.GetPixel(21, 21).R)
        Assert.Equal(0, img.GetPixel(126, 26).R)
    End Sub

    ' J14: File > Convert PDF asks once for Convert2DxfCmd.exe (the stand-in in stubs/), then converts a
    ' PDF with a one-inch square and imports the DXF written beside it.
    <Fact>
    Public Sub ConvertPdfImportsDrawing()
        Defaults()
        Dim d = TempDir()
        Dim pdf = Path.Combine(d, "sq.pdf")
        File.WriteAllText(pdf, "%PDF-1.4" & vbLf & "1 0 obj<</Type/Catalog/Pages 2 0 R>>endobj" & vbLf &
                          "2 0 obj<</Type/Pages/Kids[3 0 R]/Count 1>>endobj" & vbLf &
                          "3 0 obj<</Type/Page/Parent 2 0 R/MediaBox[0 0 200 200]/Contents 4 0 R>>endobj" & vbLf &
                          "4 0 obj<</Length 40>>stream" & vbLf & "72 72 m 144 72 l 144 144 l 72 144 l h S" & vbLf &
                          "endstream endobj" & vbLf & "trailer<</Root 1 0 R>>" & vbLf & "%%EOF" & vbLf)
        Dim stub = Path.GetFullPath(Path.Combine(Folder, "..", "..", "..", "..", "stubs", "Convert2DxfCmd.exe"))
        SetField(F1, "convertpdfpath", "")
        App.Answer("OK")
        Answer(stub)
        Run(Sub() F1.ConvertPDFToolStripMenuItem.PerformClick())
        Assert.Equal(stub, Run(Function() GetField(F1, "convertpdfpath")))
        Dim n = Boxes.Count
        Answer(pdf)
        Run(Sub() F1.ConvertPDFToolStripMenuItem.PerformClick())
        Assert.Equal({"Open: Files of type: File name: Look in:"}, Boxes.Skip(n))
        Assert.True(File.Exists(Path.Combine(d, "sq.dxf")))
        Assert.StartsWith("25.4,25.4 - 50.8,50.8  (sq) | ", Label())
        Assert.Contains("X50.8 Y50.8 M03 S255 F1000", GCode())
    End Sub

    ' J15: each Help > Samples drawing opens from resources/.
    <Fact>
    Public Sub SamplesOpen()
        Defaults()
        Dim n = Boxes.Count
        For Each s In {Tuple.Create(F1.MmSquareToolStripMenuItem, "0,0 - 10,10  (10x10Square) | 4 segments / 1 shape"),
                       Tuple.Create(F1.MmSquareToolStripMenuItem1, "0,0 - 50,50  (50x50Square) | 4 segments / 1 shape"),
                       Tuple.Create(F1.MmDiameterCircleToolStripMenuItem, "0,0 - 50,50  (D50Circle) | "),
                       Tuple.Create(F1.PowerLineToolStripMenuItem, "0,0 - 50,25  (DXFPowerLine) | 6 segments / 6 shapes"),
                       Tuple.Create(F1.SerpentinePatternToolStripMenuItem, "0,0 - 50,50  (Serpentine) | 21 segments / 1 shape")}
            Run(Sub() s.Item1.PerformClick())
            Assert.StartsWith(s.Item2, Label())
        Next
        Assert.Empty(Boxes.Skip(n))
    End Sub

    ' J16: Relocate Origin moves the drawing to 0,0; the optimizer joins segments into one path; Reverse DXF
    ' Paths runs a circle the other way round; Edit's rotate and flip turn and mirror the drawing.
    <Fact>
    Public Sub OptionsChangeGCode()
        Defaults()
        Import(Dxf("far", Line(10, 20, 60, 20) & " " & Line(60, 20, 60, 70)))
        Assert.Equal("G01 X10 Y20 F2000", GCode()(13))
        Run(Sub() F1.RelocateOriginToolStripMenuItem.PerformClick())
        Assert.Equal({"G01 X0 Y0 F2000", "M03 S0", "X50 Y0 M03 S255 F1000", "X50 Y50 M03 S255 F1000"}, GCode().Skip(13).Take(4))
        Assert.StartsWith("0,0 - 50,50  (far) | 2 segments / 1 shape", Label())

        Defaults()
        Dim f = Dxf("mixed", Line(0, 0, 10, 0) & " " & Line(50, 0, 60, 0) & " " & Line(10, 0, 50, 0))
        Import(f)
        Assert.EndsWith("3 segments / 3 shapes", Label())
        ' The optimizer runs from its right-click, and on import once a click has checked it.
        Run(Sub() CallPrivate(F1, "DXFOptimizerToolStripMenuItem_MouseDown", F1.DXFOptimizerToolStripMenuItem, New MouseEventArgs(MouseButtons.Right, 1, 0, 0, 0)))
        Dim joined = {"X10 Y0 M03 S255 F1000", "X50 Y0 M03 S255 F1000", "X60 Y0 M03 S255 F1000", "M03 S0"}
        Assert.Equal(joined, GCode().Skip(15).Take(4))
        Assert.EndsWith("3 segments / 1 shape", Label())
        Click(F1.DXFOptimizerToolStripMenuItem)
        Import(f)
        Assert.Equal(joined, GCode().Skip(15).Take(4))

        Defaults()
        Dim c = Dxf("circle", "0 CIRCLE 8 0 10 20 20 20 40 10")
        Import(c)
        Dim turn = Function() Math.Sign(Val(GCode()(15).Split(" "c)(1).Substring(1)) - 20)
        Assert.Equal("G01 X30 Y20 F2000", GCode()(13))
        Dim way = turn()
        Assert.NotEqual(0, way)
        Run(Sub() F1.ReverseDXFPathsToolStripMenuItem.PerformClick())
        Import(c)
        Assert.Equal("G01 X30 Y20 F2000", GCode()(13))
        Assert.Equal(-way, turn())

        ' Edit > Rotate CW turns an L a quarter clockwise; Flip Horizontal mirrors it left and right.
        Defaults()
        Dim l = Dxf("ell", Line(0, 0, 20, 0) & " " & Line(20, 0, 20, 10))
        Import(l)
        Run(Sub() F1.RotateCWToolStripMenuItem.PerformClick())
        Assert.Equal({"G01 X0 Y20 F2000", "M03 S0", "X0 Y0 M03 S255 F1000", "X10 Y0 M03 S255 F1000"}, GCode().Skip(13).Take(4))
        Import(l)
        Run(Sub() F1.FlipHToolStripMenuItem.PerformClick())
        Assert.Equal({"G01 X20 Y0 F2000", "M03 S0", "X0 Y0 M03 S255 F1000", "X0 Y10 M03 S255 F1000"}, GCode().Skip(13).Take(4))
    End Sub

    ' A left click on a menu item as Mono delivers it: the press, then Click.
    Private Sub Click(ByVal item As ToolStripMenuItem)
        Run(Sub()
                CallPrivate(item, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
                item.PerformClick()
            End Sub)
    End Sub

End Class
