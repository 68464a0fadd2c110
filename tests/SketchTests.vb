Imports System.Drawing.Drawing2D

Public Class SketchTests

    ' Starts a new sketch of w x h mm as a user does: File > Sketch..., Form5's size panel, OK.
    Private Shared Sub NewSketch(ByVal w As Integer, ByVal h As Integer)
        Run(Sub()
                F1.MenuStrip1.Enabled = True
                F1.VectorMode = False
                SetField(F1, "TraceMode", False)
                SetField(F1, "zoommag", 1)
                F1.ToolStripButton23.Checked = False
                F1.SketchPlus = False
                F1.SketchPlusOverlayToolStripMenuItem.Checked = False
                F1.SketchFilledToolStripMenuItem.Checked = False
                F1.SketchPseudoFilledToolStripMenuItem.Checked = False
            End Sub)
        Answer(New Action(Of Form)(Sub(f)
                                       Dim f5 = CType(f, ValleRio.Form5)
                                       f5.SXSize.Value = w
                                       f5.SYSize.Value = h
                                       f5.Button1.PerformClick()
                                   End Sub))
        Run(Sub() F1.SketchToolStripMenuItem.PerformClick())
    End Sub

    ' A mouse event on the canvas at (x, y) mm.
    Private Shared Sub Mouse(ByVal ev As String, ByVal x As Single, ByVal y As Single, Optional ByVal b As MouseButtons = MouseButtons.Left)
        Run(Sub() CallPrivate(F1, "PBOriginal_Mouse" & ev, F1.PBOriginal, New MouseEventArgs(b, 1, CInt(x * F1.gMagX), CInt(y * F1.gMagY), 0)))
    End Sub

    Private Shared Sub Click(ByVal x As Single, ByVal y As Single)
        Mouse("Move", x, y, MouseButtons.None)
        Mouse("Down", x, y)
        Mouse("Up", x, y)
    End Sub

    Private Shared Sub Tool(ByVal b As ToolStripButton)
        Run(Sub() b.PerformClick())
    End Sub

    Private Shared Function Defs() As List(Of String)
        Return Run(Function() New List(Of String)(F1.gShapeDef))
    End Function

    ' Back to the picture toolbar, so other tests find the menus as a user does.
    Private Shared Sub LeaveSketch()
        Run(Sub()
                F1.ToolStrip3.Visible = False
                F1.ToolStrip2.Visible = False
                F1.ToolStrip1.Visible = True
                F1.MenuStrip1.Enabled = True
                F1.SketchMode = False
            End Sub)
    End Sub

    ' The sketch holding one 10 x 10 mm rectangle at (20, 30) mm from the top left, drawn with the mouse.
    Private Shared Sub RectangleSketch()
        NewSketch(100, 100)
        Tool(F1.ToolStripButton21)
        Click(20, 30)
        Click(30, 40)
    End Sub

    ' J17: a new sketch of a chosen size gets a line, a rectangle, an ellipse, a text and an arc text from
    ' the mouse, each stored in gShapeDef and drawn.
    <Fact>
    Public Sub DrawsEachShapeOnANewSketch()
        Try
            NewSketch(120, 100)
            Assert.Equal(120, Run(Function() F1.sketchW))
            Assert.True(Run(Function() F1.ToolStrip2.Visible AndAlso F1.ToolStripButton17.Checked))
            Tool(F1.ToolStripButton19)
            Click(10, 10)
            Click(50, 10)
            Tool(F1.ToolStripButton21)
            Click(20, 30)
            Click(30, 40)
            Tool(F1.ToolStripButton22)
            Click(60, 20)
            Click(80, 40)
            Answer("Hi")
            Tool(F1.ToolStripButton18)
            Click(10, 70)
            Tool(F1.ToolStripButton29)
            Click(60, 50)
            Click(100, 90)
            Assert.True(Run(Function() F1.ToolStrip3.Visible))
            Run(Sub() F1.ToolStripButton37.PerformClick())
            Dim d = Defs()
            Assert.Equal(7, d.Count)
            Assert.Equal("L/,10/,10/,50/,10/,1/,0/,0", d(1))
            Assert.Equal("R/,20/,30/,10/,10/,1/,0/,0", d(2))
            Assert.Equal("E/,60/,20/,20/,20/,1/,0/,0", d(3))
            Assert.StartsWith("T/,10/,60/,Hi/,", d(4))
            Assert.Equal("E/,60/,50/,40/,40/,1/,0/,0", d(5))
            Assert.StartsWith("A/,5/,Text/,", d(6))
            Run(Sub()
                    Dim img = CType(GetField(F1, "SketchImage"), Bitmap)
                    Assert.Equal(New Size(120 * F1.gMagX, 100 * F1.gMagY), img.Size)
                    Assert.Same(img, F1.PBOriginal.Image)
                    Assert.True(img.GetPixel(30 * F1.gMagX, 10 * F1.gMagY).A > 0, "line")
                    Assert.True(img.GetPixel(20 * F1.gMagX, 35 * F1.gMagY).A > 0, "rect")
                    For i = 1 To 6
                        Assert.True(F1.gPath(i).PointCount > 1, "shape " & i & " has no outline")
                    Next
                    ' The arc text starts on the right of its circle (centre 80, 70 mm, radius 20 mm) and runs
                    ' clockwise, down and outside it.
                    Dim b = F1.gPath(6).GetBounds(New Matrix(1.0F / F1.gMagX, 0, 0, 1.0F / F1.gMagY, 0, 0))
                    Assert.True(b.Right > 100 AndAlso b.Bottom > 75 AndAlso b.Top > 65 AndAlso b.Width > 5, b.ToString)
                End Sub)
        Finally
            LeaveSketch()
        End Try
    End Sub

    ' Changing tools drops the preview and the first point; Multi Lines goes on from the last end; Clear
    ' Sketch empties the sketch.
    <Fact>
    Public Sub ToolRules()
        Try
            NewSketch(100, 100)
            Tool(F1.ToolStripButton19)
            Click(10, 10)
            Mouse("Move", 40, 40, MouseButtons.None)
            Assert.StartsWith("L/,10/,10/,40/,40/", Defs()(0))
            Tool(F1.ToolStripButton21)
            Assert.Equal("X/,0/,0/,0/,0/,0/,0/,0", Defs()(0))
            Assert.False(CBool(Run(Function() GetField(F1, "pt1set"))))
            Assert.True(Run(Function() F1.ToolStripButton21.Checked AndAlso Not F1.ToolStripButton19.Checked))
            Tool(F1.ToolStripButton20)
            Click(10, 10)
            Click(20, 10)
            Click(20, 30)
            Assert.Equal({"L/,10/,10/,20/,10/,1/,0/,0", "L/,20/,10/,20/,30/,1/,0/,0"}, Defs().Skip(1))
            Run(Sub() F1.SilentModeToolStripMenuItem.Checked = True)
            Tool(F1.ToolStripButton27)
            Assert.Equal(1, Defs().Count)
            Assert.Equal(0, CInt(Run(Function() GetField(F1, "gObjects"))))
        Finally
            Run(Sub() F1.SilentModeToolStripMenuItem.Checked = False)
            LeaveSketch()
        End Try
    End Sub

    ' J18: select, drag, rotate, the Form5 property edit and delete each change the shape as named.
    <Fact>
    Public Sub EditsTheSelectedShape()
        Try
            RectangleSketch()
            Tool(F1.ToolStripButton17)
            Mouse("Move", 20, 35, MouseButtons.None)
            Mouse("Down", 20, 35)
            Assert.Equal(1, Run(Function() F1.gShapeSelected))
            Mouse("Move", 25, 40)
            Mouse("Up", 25, 40)
            Assert.Equal("R/,25/,35/,10/,10/,1/,0/,0", Defs()(1))
            Run(Sub() CallPrivate(F1, "Form1_KeyDown", F1, New KeyEventArgs(Keys.R)))
            Assert.Equal(45.0F, Run(Function() F1.gRotate(1)))
            Assert.True(Run(Function() F1.gPath(1).GetBounds.Width) > 14 * Run(Function() F1.gMagX))
            ' P opens the properties: start (50, 70) and end (60, 62) with Y counted up.
            Answer(New Action(Of Form)(Sub(f)
                                           Dim f5 = CType(f, ValleRio.Form5)
                                           f5.XStart.Text = "50"
                                           f5.YStart.Text = "70"
                                           f5.XEnd.Text = "60"
                                           f5.YEnd.Text = "62"
                                           f5.Button2.PerformClick()
                                       End Sub))
            Run(Sub() CallPrivate(F1, "Form1_KeyDown", F1, New KeyEventArgs(Keys.P)))
            Assert.Equal("R/,50/,30/,10/,8/,1/,0/,0", Defs()(1))
            Assert.Equal(45.0F, Run(Function() F1.gRotate(1)))
            Run(Sub() CallPrivate(F1, "Form1_KeyDown", F1, New KeyEventArgs(Keys.Delete)))
            Assert.Equal(1, Defs().Count)
            Assert.Equal(0, CInt(Run(Function() GetField(F1, "gObjects"))))
        Finally
            LeaveSketch()
        End Try
    End Sub

    ' J19: a .t2s file in the saved format opens with its shapes, line breaks, rotation and flip.
    <Fact>
    Public Sub OpensASketchFile()
        Dim f = Path.Combine(TempDir(), "s.t2s")
        File.WriteAllLines(f, {"ValleRio Sketch v2,100,80", "X/,0/,0/,0/,0/,0/,0/,0{|}0{|}0",
                               "R/,10/,20/,30/,40/,1/,0/,0{|}0{|}0", "T/,5/,5/,Line1|Line2/,Sans/,8/,0/,0{|}90{|}1"})
        Try
            NewSketch(50, 50)
            Answer(f)
            Run(Sub() F1.OpenSketch.PerformClick())
            Assert.Equal(100, Run(Function() F1.sketchW))
            Assert.Equal(80, Run(Function() F1.sketchH))
            Dim d = Defs()
            Assert.Equal(3, d.Count)
            Assert.Equal("T/,5/,5/,Line1" & vbCrLf & "Line2/,Sans/,8/,0/,0", d(2))
            Assert.Equal(90.0F, Run(Function() F1.gRotate(2)))
            Assert.Equal(1.0F, Run(Function() F1.gFlip(2)))
            Assert.Equal(New RectangleF(10, 20, 30, 40), Run(Function() F1.gPath(1).GetBounds(New Matrix(1.0F / F1.gMagX, 0, 0, 1.0F / F1.gMagY, 0, 0))))
            Assert.Equal(New Size(100 * Run(Function() F1.gMagX), 80 * Run(Function() F1.gMagY)), Run(Function() F1.PBOriginal.Image.Size))
            ' One blank line too many: the file is refused and leaves an empty sketch, which the mouse can draw on.
            File.AppendAllText(f, vbCrLf)
            Answer("Yes", f)
            Run(Sub() F1.OpenSketch.PerformClick())
            Assert.EndsWith("Invalid file.", Boxes.Last)
            Mouse("Move", 10, 10, MouseButtons.None)
            Assert.Equal({"X/,0/,0/,0/,0/,0/,0/,0"}, Defs())
        Finally
            LeaveSketch()
        End Try
    End Sub

    ' J19: a template opens with its drawing behind the canvas and its shapes; Save Sketch stays disabled
    ' in the trial.
    <Fact>
    Public Sub OpensATemplateFile()
        Dim f = Path.Combine(TempDir(), "t.t2s")
        File.WriteAllLines(f, {"ValleRio Template,60,40", "X/,0/,0/,0/,0/,0/,0/,0{|}0{|}0", "E/,10/,10/,20/,20/,1/,0/,0{|}0{|}0",
                               "0", "SECTION", "2", "ENTITIES", "0", "LINE", "8", "0", "10", "0.0", "20", "0.0", "11", "50.0", "21", "30.0", "0", "ENDSEC", "0", "EOF"})
        Try
            Run(Sub() F1.SilentModeToolStripMenuItem.Checked = True)
            NewSketch(50, 50)
            Answer(f)
            Run(Sub() F1.OpenSketch.PerformClick())
            Assert.True(CBool(Run(Function() GetField(F1, "matchdxf2sketch"))))
            Assert.True(Run(Function() F1.SketchMode AndAlso F1.ToolStrip2.Visible))
            Assert.Equal(2, Defs().Count)
            Assert.StartsWith("E/,10/,10/,20/,20/", Defs()(1))
            Assert.Equal(60, Run(Function() F1.sketchW))
            Assert.NotNull(Run(Function() F1.PBOriginal.BackgroundImage))
            Assert.Single(CType(Run(Function() GetField(F1, "DXFPoints")), List(Of String)))
            Assert.False(Run(Function() F1.SaveSketch.Enabled))
            ' A PLT template (File > Sketch Template...) keeps its place under Relocate Origin.
            File.WriteAllLines(f, {"ValleRio TemplateP,60,40", "X/,0/,0/,0/,0/,0/,0/,0{|}0{|}0", "IN;", "SP1;", "PU400,400;", "PD2000,400;"})
            Run(Sub() F1.RelocateOriginToolStripMenuItem.Checked = True)
            Answer(f)
            Run(Sub() F1.SketchTemplateToolStripMenuItem.PerformClick())
            Assert.Equal({"10.00,10.00,50.00,10.00,7"}, CType(Run(Function() GetField(F1, "DXFPoints")), List(Of String)))
        Finally
            Run(Sub()
                    F1.SilentModeToolStripMenuItem.Checked = False
                    F1.RelocateOriginToolStripMenuItem.Checked = False
                End Sub)
            LeaveSketch()
        End Try
    End Sub

    ' The saved Skip Sketch Template choice comes back into its own menu item and leaves Sketch (Filled)
    ' as saved.
    <Fact>
    Public Sub SkipSketchTemplateIsRestored()
        Run(Sub()
                ValleRio.My.MySettings.Default.sketchfilled = False
                ValleRio.My.MySettings.Default.skipsketcht = True
                CallPrivate(F1, "LoadSettings")
                Assert.True(F1.SkipSketchTemplateToolStripMenuItem.Checked)
                Assert.False(F1.SketchFilledToolStripMenuItem.Checked)
                ValleRio.My.MySettings.Default.skipsketcht = False
                CallPrivate(F1, "LoadSettings")
                Assert.False(F1.SkipSketchTemplateToolStripMenuItem.Checked)
            End Sub)
    End Sub

    ' Sets the G-code options the sketch output reads to a plain lower-left start.
    Private Shared Sub PlainOutput()
        Run(Sub()
                F1.CenterOriginToolStripMenuItem.Checked = False
                F1.LowerRightToolStripMenuItem.Checked = False
                F1.UpperLeftToolStripMenuItem.Checked = False
                F1.UpperRightToolStripMenuItem.Checked = False
                F1.CNCModeZToolStripMenuItem.Checked = False
                F1.ToolStripMenuItem1.Checked = False
                F1.ToolStripButton33.Checked = False
                F1.ExcludeOutlineToolStripMenuItem.Checked = False
                F1.VerticalLinesToolStripMenuItem.Checked = False
                F1.DiagonalLinesToolStripMenuItem.Checked = False
                F1.CrossHatchToolStripMenuItem.Checked = False
                F1.NarrowSpacingToolStripMenuItem.Checked = False
                F1.WideSpacingToolStripMenuItem.Checked = False
                F1.CustomSpacingToolStripMenuItem.Checked = False
                SetField(F1, "repeats", 0)
                SetField(F1, "matchdxf2sketch", False)
                F1.LaserMax = 900
                F1.LaserMin = 0
                F1.Resolution = 1
            End Sub)
    End Sub

    Private Shared Function Generate() As List(Of String)
        Run(Sub() F1.ToolStripButton25.PerformClick())
        Assert.True(Run(Function() F1.LinesGenerated AndAlso F1.ToolStrip1.Visible AndAlso F1.MenuStrip1.Enabled))
        Return Run(Function() New List(Of String)(F1.FileLines))
    End Function

    ' The four edges of the 10 x 10 mm rectangle, Y counted up on the 100 mm sketch.
    Private Shared ReadOnly Edges As String() = {"X30 Y70 M03 S900", "X30 Y60 M03 S900", "X20 Y60 M03 S900", "X20 Y70 M03 S900"}

    ' J20: outline G-code: a travel to the rectangle, then its four edges at its place.
    <Fact>
    Public Sub GeneratesOutlineGCode()
        Try
            PlainOutput()
            RectangleSketch()
            Dim g = Generate()
            Assert.Equal("(  Sketch2Gcode for Grbl  )", g(1))
            Dim at = g.FindIndex(Function(l) l.StartsWith("G01 X20 Y70 M03 S0 F"))
            Assert.True(at > 0)
            Assert.Equal(Edges, g.Skip(at + 1).Take(4).Select(Function(l) l.Substring(0, l.IndexOf(" F"))))
            Assert.Equal("M05", g(at + 6))
        Finally
            LeaveSketch()
        End Try
    End Sub

    ' J20: a sketch started over a loaded DXF is a template sized to the drawing; its G-code holds the
    ' sketch's program and the drawing's.
    <Fact>
    Public Sub SketchOverADrawingIsATemplate()
        Dim f = Path.Combine(TempDir(), "d.dxf")
        File.WriteAllLines(f, {"0", "SECTION", "2", "ENTITIES", "0", "LINE", "8", "0", "10", "0.0", "20", "0.0", "11", "50.0", "21", "30.0", "0", "ENDSEC", "0", "EOF"})
        Try
            PlainOutput()
            Run(Sub()
                    F1.MenuStrip1.Enabled = True
                    F1.SkipSketchTemplateToolStripMenuItem.Checked = False
                    F1.SilentModeToolStripMenuItem.Checked = True
                End Sub)
            Answer(f)
            Run(Sub() F1.ImportDXFToolStripMenuItem.PerformClick())
            Run(Sub() F1.ToolStripButton16.PerformClick())
            Assert.True(CBool(Run(Function() GetField(F1, "matchdxf2sketch"))))
            Assert.Equal(New Size(50, 30), Run(Function() New Size(F1.sketchW, F1.sketchH)))
            Assert.True(Run(Function() F1.SketchMode AndAlso F1.PBOriginal.BackgroundImage IsNot Nothing))
            Tool(F1.ToolStripButton21)
            Click(20, 10)
            Click(30, 20)
            Dim g = Generate()
            Assert.Contains("(  Sketch2Gcode for Grbl  )", g)
            Assert.Contains("(  DXF2Gcode for Grbl  )", g)
            Assert.Contains(g, Function(l) l.StartsWith("X30 Y10 M03 S900"))
        Finally
            Run(Sub() F1.SilentModeToolStripMenuItem.Checked = False)
            LeaveSketch()
        End Try
    End Sub

    ' J20: hatch G-code: 1 mm lines across the rectangle, to and fro; Exclude Outline drops the edges.
    <Fact>
    Public Sub GeneratesHatchGCode()
        Try
            PlainOutput()
            RectangleSketch()
            Run(Sub()
                    F1.SketchPseudoFilledToolStripMenuItem.Checked = True
                    F1.ExcludeOutlineToolStripMenuItem.Checked = True
                End Sub)
            Dim g = Generate()
            Dim cuts = g.Where(Function(l) l.Contains(" M03 S900")).ToList
            Assert.Equal(10, cuts.Count)
            Assert.StartsWith("X30 Y60.5 ", cuts(0))
            Assert.StartsWith("X20 Y61.5 ", cuts(1))
            Assert.StartsWith("X20 Y69.5 ", cuts(9))
        Finally
            Run(Sub() F1.ExcludeOutlineToolStripMenuItem.Checked = False)
            LeaveSketch()
        End Try
    End Sub

    ' J20: filled G-code rasterises the sketch: the image program covers the rectangle's rows only.
    <Fact>
    Public Sub GeneratesFilledGCode()
        Try
            PlainOutput()
            RectangleSketch()
            Run(Sub() F1.SketchFilledToolStripMenuItem.Checked = True)
            Dim g = Generate()
            Assert.Equal("( Image2Gcode for Grbl )", g(1))
            Dim rows = g.Where(Function(l) l.Contains(" S900") AndAlso l.Contains(" Y")).Select(Function(l) Val(l.Substring(l.IndexOf(" Y") + 2))).Distinct.ToList
            Assert.InRange(rows.Count, 10, 11)
            Assert.All(rows, Sub(y) Assert.InRange(y, 59, 70))
            ' Chosen only after the sketch is drawn and generated, Filled gives the same program at Control Laser.
            RectangleSketch()
            Generate()
            Run(Sub()
                    F1.SketchFilledToolStripMenuItem.PerformClick()
                    F1.ControlLaserToolStripMenuItem.PerformClick()
                    ValleRio.My.MyProject.Forms.Form3.Close()
                End Sub)
            Assert.Equal(g, Run(Function() F1.FileLines))
        Finally
            Run(Sub() F1.SketchFilledToolStripMenuItem.Checked = False)
            LeaveSketch()
        End Try
    End Sub

    ' J20: overlay G-code: Sketch Plus with a photo gives the photo's raster pass and the sketch's edges.
    <Fact>
    Public Sub GeneratesOverlayGCode()
        Try
            PlainOutput()
            Run(Sub()
                    Dim photo As New Bitmap(20, 20)
                    Using gr = Graphics.FromImage(photo)
                        gr.Clear(Color.Gray)
                    End Using
                    SetField(F1, "LoadedImage", photo)
                End Sub)
            RectangleSketch()
            Run(Sub() F1.SketchPlusOverlayToolStripMenuItem.PerformClick())
            Assert.True(Run(Function() F1.SketchPlus))
            Dim g = Generate()
            Assert.Equal("( Image2Gcode for Grbl )", g(1))
            Dim at = g.IndexOf("(  Sketch2Gcode for Grbl  )")
            Assert.True(at > 10)
            Assert.Equal(4, g.Skip(at).Count(Function(l) Edges.Any(Function(e) l.StartsWith(e))))
        Finally
            Run(Sub()
                    F1.SketchPlusOverlayToolStripMenuItem.PerformClick()
                    For Each img In {"LoadedImage", "OriginalImage", "AdjustedImage"}
                        SetField(F1, img, Nothing)
                    Next
                End Sub)
            LeaveSketch()
        End Try
    End Sub

End Class
