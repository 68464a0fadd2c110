Imports System.Text.RegularExpressions

' Image jobs: open, modes, adjust/rotate/flip/invert, raster G-code through Control Laser, clear.
Public Class ImageTests

    ' A picture made by the test: a black 6x6 block in the top-left corner of a white w x h field, and a
    ' mid-grey band (128) along the bottom 6 rows.
    Private Shared Function MakePicture(Optional ByVal w As Integer = 40, Optional ByVal h As Integer = 30) As String
        Dim file = Path.Combine(TempDir(), "pic.bmp")
        Using b As New Bitmap(w, h)
            For y = 0 To h - 1
                For x = 0 To w - 1
                    b.SetPixel(x, y, If(x < 6 AndAlso y < 6, Color.Black, If(y >= h - 6, Color.FromArgb(128, 128, 128), Color.White)))
                Next
            Next
            b.Save(file, Imaging.ImageFormat.Bmp)
        End Using
        Return file
    End Function

    ' Opens the picture through File > Open Image, in greyscale mode with no adjustments.
    Private Shared Sub Open(ByVal file As String)
        Run(Sub()
                F1.Resolution = 0.1
                F1.Threshold = 0.5
                F1.DisableImageAdjustmentsToolStripMenuItem.Checked = False
                F1.GrayscaleToolStripMenuItem.PerformClick()
            End Sub)
        Answer(file)
        Run(Sub() F1.OpenToolStripMenuItem.PerformClick())
    End Sub

    Private Shared Function Adjusted() As Bitmap
        Return Run(Function() New Bitmap(CType(GetField(F1, "AdjustedImage"), Bitmap)))
    End Function

    Private Shared Function IsBlack(ByVal b As Bitmap, ByVal x As Integer, ByVal y As Integer) As Boolean
        Return b.GetPixel(x, y).R < 40
    End Function

    ' J6: File > Open Image shows the picture at one pixel per scan line and sizes the output from it.
    <Fact>
    Public Sub OpenImageShowsAndSizesThePicture()
        Dim file = MakePicture()
        Open(file)
        Run(Sub()
                Assert.Same(GetField(F1, "AdjustedImage"), F1.PBOriginal.Image)
                Assert.Equal(New Size(40, 30), F1.PBOriginal.Image.Size)
                Assert.Equal(4.0, F1.OutputW, 6)
                Assert.Equal(3.0, F1.OutputH, 6)
                Assert.Equal("40px X 30px  (pic)", F1.ImageLabel.Text)
                Assert.Equal("4.0mm X 3.0mm", F1.OutputLabel.Text)
                Assert.False(F1.VectorMode)
            End Sub)
        Dim b = Adjusted()
        Assert.True(IsBlack(b, 2, 2))
        Assert.False(IsBlack(b, 30, 10))
        ' With Disable Image Adjustments ticked, a resolution of 0.2 mm still halves the pixels.
        Run(Sub() F1.DisableImageAdjustmentsToolStripMenuItem.PerformClick())
        Answer("0.2")
        Run(Sub() F1.ResolutionToolStripMenuItem.PerformClick())
        Assert.Equal(New Size(20, 15), Adjusted().Size)
        Open(file)
        ' A refused file leaves the picture shown, under its own name.
        Dim fake = Path.Combine(TempDir(), "fake.bmp")
        IO.File.WriteAllText(fake, "not a picture")
        Answer(fake)
        Run(Sub() F1.OpenToolStripMenuItem.PerformClick())
        Run(Sub() F1.UpdateImage())
        Assert.Equal("40px X 30px  (pic)", Run(Function() F1.ImageLabel.Text))
        ' The shipped sample opens from Help > Samples.
        Run(Sub() F1.GreyscaleImageToolStripMenuItem.PerformClick())
        Assert.StartsWith("120px X 90px", Run(Function() F1.ImageLabel.Text))
    End Sub

    ' AutoZoom and Overlay from the toolbar, and the window size, change the view.
    <Fact>
    Public Sub ZoomOverlayAndWindowSizeChangeTheView()
        Open(MakePicture())
        Run(Sub()
                If F1.AutoZoomToolStripMenuItem1.Checked Then F1.ToolStripButton9.PerformClick()
                Assert.Equal(New Size(42, 32), F1.PBOriginal.Size)
                F1.ToolStripButton9.PerformClick()
                Assert.True(F1.AutoZoomToolStripMenuItem1.Checked)
                Dim p = F1.Panel1.Size
                Assert.True(F1.PBOriginal.Width = p.Width OrElse F1.PBOriginal.Height = p.Height)
                Dim overlay = F1.OverlayDetailsToolStripMenuItem.Checked
                F1.ToolStripButton10.PerformClick()
                Assert.Equal(Not overlay, F1.OLabel.Visible)
                Assert.Equal(Not overlay, F1.ToolStripButton10.Checked)
                F1.ToolStripButton10.PerformClick()
                Dim size = F1.Size
                F1.Size = New Size(size.Width + 40, size.Height + 30)
                Assert.Equal(F1.ClientSize.Width, F1.Panel1.Right)
                Assert.Equal(F1.StatusStrip1.Top, F1.Panel1.Bottom)
                Assert.NotEqual(p, F1.Panel1.Size)
                F1.Size = size
            End Sub)
    End Sub

    ' J7: B/W gives only black and white; Grayscale gives grey levels; Dithered gives only black and white,
    ' mixed where the picture is mid grey.
    <Fact>
    Public Sub ModesGiveThePixelsTheyPromise()
        Open(MakePicture())
        Run(Sub() F1.BW1bitToolStripMenuItem.PerformClick())
        Dim bw = Adjusted()
        Run(Sub() F1.GrayscaleToolStripMenuItem.PerformClick())
        Dim grey = Adjusted()
        Run(Sub() F1.ToolStripButton4.PerformClick())
        Dim dith = Adjusted()
        Assert.True(Run(Function() F1.DitheredToolStripMenuItem.Checked AndAlso Not F1.GrayscaleToolStripMenuItem.Checked))
        Dim band As New List(Of Integer)
        For y = 0 To 29
            For x = 0 To 39
                Dim g = grey.GetPixel(x, y), d = dith.GetPixel(x, y), w = bw.GetPixel(x, y)
                Assert.True(w.R = 0 Or w.R = 255)
                Assert.True(g.R = g.G AndAlso g.G = g.B)
                Assert.True(d.R = d.G AndAlso d.G = d.B AndAlso (d.R = 0 Or d.R = 255))
                If y >= 24 Then band.Add(d.R)
            Next
        Next
        Assert.InRange(CInt(grey.GetPixel(20, 27).R), 120, 136)
        Assert.InRange(band.Where(Function(v) v = 255).Count / band.Count, 0.35, 0.65)
    End Sub

    ' J8: Adjust Image brightens, Rotate CW turns a quarter clockwise, the flips mirror, Invert swaps
    ' black and white.
    <Fact>
    Public Sub AdjustRotateFlipInvertChangeThePicture()
        Open(MakePicture())
        Run(Sub()
                F1.FeedRate = 1200
                F1.FeedRate3 = 900
            End Sub)
        Answer(New Action(Of Form)(Sub(f)
                                       CType(AllControls(f).First(Function(c) c.Name = "BrightnessTB"), TrackBar).Value = 60
                                       CType(AllControls(f).First(Function(c) c.Name = "Button1"), Button).PerformClick()
                                   End Sub))
        Run(Sub() F1.AdjustmentsToolStripMenuItem.PerformClick())
        Assert.InRange(CInt(Adjusted().GetPixel(20, 27).R), 180, 196)
        Assert.True(Run(Function() F1.Enabled))
        ' Closing the dialog leaves the feed rates as they were.
        Assert.Equal({1200, 900}, Run(Function() New Integer() {F1.FeedRate, F1.FeedRate3}))
        Run(Sub()
                F1.bvalue = 0
                F1.adjustimage()
            End Sub)

        Run(Sub() F1.RotateCWToolStripMenuItem.PerformClick())
        Dim b = Adjusted()
        Assert.Equal(New Size(30, 40), b.Size)
        Assert.True(IsBlack(b, 27, 2))
        Assert.Equal(3.0, Run(Function() F1.OutputW), 6)
        Run(Sub() F1.RotateCCWToolStripMenuItem1.PerformClick())
        Run(Sub() F1.FlipHToolStripMenuItem1.PerformClick())
        b = Adjusted()
        Assert.Equal(New Size(40, 30), b.Size)
        Assert.True(IsBlack(b, 37, 2) AndAlso Not IsBlack(b, 2, 2))
        Run(Sub() F1.FlipHToolStripMenuItem.PerformClick())
        Run(Sub() F1.FlipVToolStripMenuItem.PerformClick())
        b = Adjusted()
        Assert.True(IsBlack(b, 2, 27) AndAlso Not IsBlack(b, 2, 2))
        Run(Sub() F1.InvertToolStripMenuItem.PerformClick())
        b = Adjusted()
        Assert.True(IsBlack(b, 30, 15) AndAlso b.GetPixel(2, 27).R > 215)
        ' The inversion lasts through a later adjustment.
        Run(Sub() F1.adjustimage())
        Assert.True(IsBlack(Adjusted(), 30, 15))
        ' Inverted in B/W mode: cancelling the resolution prompt leaves the picture as shown (the grey band
        ' at the threshold included).
        Run(Sub()
                F1.BW1bitToolStripMenuItem.PerformClick()
                F1.InvertToolStripMenuItem.PerformClick()
                F1.InvertToolStripMenuItem.PerformClick()
            End Sub)
        b = Adjusted()
        Answer("Cancel")
        Run(Sub() F1.ResolutionToolStripMenuItem.PerformClick())
        Dim after = Adjusted()
        For y = 0 To 29
            For x = 0 To 39
                Assert.Equal(b.GetPixel(x, y), after.GetPixel(x, y))
            Next
        Next
    End Sub

    ' J9: Control Laser in Silent Mode generates raster G-code: header first, every S within the power range.
    <Fact>
    Public Sub ControlLaserGeneratesRasterGCode()
        Open(MakePicture())
        Run(Sub()
                F1.LaserMin = 10
                F1.LaserMax = 200
                F1.SilentModeToolStripMenuItem.Checked = True
                F1.VelocityModeToolStripMenuItem.Checked = False
                F1.RapidBlankToolStripMenuItem.Checked = False
                F1.CNCModeZToolStripMenuItem.Checked = False
                F1.ControlLaserToolStripMenuItem.PerformClick()
            End Sub)
        Dim lines As List(Of String) = Run(Function() New List(Of String)(F1.FileLines))
        Run(Sub() ValleRio.My.MyProject.Forms.Form3.Close())
        Assert.True(Run(Function() F1.Enabled AndAlso F1.Visible))
        Assert.Equal("( Generated by ValleRio ) ", lines(0))
        Dim s = lines.SelectMany(Function(l) Regex.Matches(l, "S(\d+)").Cast(Of Match)).Select(Function(m) CInt(m.Groups(1).Value)).ToList
        Assert.NotEmpty(s)
        ' S0 is the laser switched off (the move to the first row, and the end); every pixel lies in range.
        Assert.All(s.Where(Function(v) v <> 0), Sub(v) Assert.InRange(v, 10, 200))
        Assert.Contains(10, s)
        Assert.Contains(200, s)
        ' CNC Mode (Z-Axis): the program stops the spindle after lifting to Z0.
        Run(Sub()
                F1.CNCModeZToolStripMenuItem.Checked = True
                F1.LinesGenerated = False
                F1.ControlLaserToolStripMenuItem.PerformClick()
                ValleRio.My.MyProject.Forms.Form3.Close()
                F1.CNCModeZToolStripMenuItem.Checked = False
            End Sub)
        Dim cnc As List(Of String) = Run(Function() New List(Of String)(F1.FileLines))
        Assert.Equal({"G00 Z0", "M05"}, cnc.Skip(cnc.LastIndexOf("G00 Z0")).Take(2))
        ' Dithered stays dithered through the Generate G-Code box: the grey band burns in many short runs.
        Answer("Yes")
        Run(Sub()
                F1.SilentModeToolStripMenuItem.Checked = False
                F1.DitheredToolStripMenuItem.PerformClick()
                F1.ControlLaserToolStripMenuItem.PerformClick()
            End Sub)
        Run(Sub() ValleRio.My.MyProject.Forms.Form3.Close())
        Assert.InRange(Run(Function() F1.FileLines.Where(Function(l) l.EndsWith(" S10")).Count), 40, 200)
    End Sub

    ' J10: File > Clear drops the picture, the drawing, the sketch and the lines, and leaves every mode.
    <Fact>
    Public Sub ClearEmptiesEverything()
        Open(MakePicture())
        Run(Sub()
                F1.FileLines = New List(Of String) From {"G21"}
                F1.LinesGenerated = True
                F1.SketchMode = True
                F1.gShapeDef.AddRange({"L/,0/,0/,5/,5/,1/,0/,0", "R/,1/,1/,2/,2/,1/,0/,0"})
                SetField(F1, "gObjects", 2)
                SetField(F1, "DXFPoints", New List(Of String) From {"0,0,1,1,0"})
                SetField(F1, "PolygonS", New List(Of String) From {"0,0;1,1;"})
                F1.ToolStrip2.Visible = True
                F1.ClearToolStripMenuItem.PerformClick()
                For Each n In {"LoadedImage", "OriginalImage", "AdjustedImage", "TracedImage"}
                    Assert.Null(GetField(F1, n))
                Next
                Assert.Null(F1.PBOriginal.Image)
                Assert.Empty(F1.FileLines)
                Assert.Empty(CType(GetField(F1, "DXFPoints"), List(Of String)))
                Assert.Empty(CType(GetField(F1, "PolygonS"), List(Of String)))
                Assert.Equal({"X/,0/,0/,0/,0/,0/,0/,0"}, F1.gShapeDef.ToArray)
                Assert.Equal(0, GetField(F1, "gObjects"))
                Assert.Equal(0, F1.gRotate.GetUpperBound(0))
                Assert.False(F1.SketchMode Or F1.VectorMode Or F1.LinesGenerated)
                Assert.False(F1.ToolStrip2.Visible)
                Assert.True(F1.ToolStrip1.Visible)
                Assert.Equal("", F1.ImageLabel.Text)
            End Sub)
    End Sub

    ' The power map keeps its end points exactly: darkness 0 is LaserMin and 255 is LaserMax.
    <Fact>
    Public Sub InterpolateKeepsItsEndPoints()
        Assert.Equal(10, F1.interpolate(0, 10, 200))
        Assert.Equal(200, F1.interpolate(255, 10, 200))
        Assert.Equal(0, F1.interpolate(0, 0, 1000))
        Assert.Equal(1000, F1.interpolate(255, 0, 1000))
        Assert.InRange(F1.interpolate(128, 0, 1000), 500, 503)
    End Sub

    ' Brightness, contrast and gamma clip at black and white instead of wrapping; (0, 0, 100) copies.
    <Fact>
    Public Sub AdjustmentClipsAndNeutralCopies()
        Using src As New Bitmap(3, 1)
            src.SetPixel(0, 0, Color.FromArgb(128, 128, 128))
            src.SetPixel(1, 0, Color.FromArgb(30, 30, 30))
            src.SetPixel(2, 0, Color.FromArgb(230, 230, 230))
            Dim same As Bitmap = Run(Function() F1.imgBalance(src, 0, 0, 100))
            Dim dark As Bitmap = Run(Function() F1.imgBalance(src, -50, 0, 100))
            Dim hard As Bitmap = Run(Function() F1.imgBalance(src, 0, 127, 100))
            Dim light As Bitmap = Run(Function() F1.imgBalance(src, 0, 0, 200))
            For x = 0 To 2
                Assert.Equal(src.GetPixel(x, 0), same.GetPixel(x, 0))
            Next
            Assert.Equal(0, dark.GetPixel(1, 0).R)
            Assert.Equal(0, hard.GetPixel(1, 0).R)
            Assert.Equal(255, hard.GetPixel(2, 0).R)
            Assert.InRange(CInt(light.GetPixel(0, 0).R), 170, 190)
        End Using
    End Sub

    ' Dithering keeps see-through pixels see-through and leaves the source as it was.
    <Fact>
    Public Sub DitheringKeepsSeeThroughPixelsAndTheSource()
        Using src As New Bitmap(8, 8)
            src.SetPixel(5, 5, Color.FromArgb(64, 64, 64))
            Dim d As Bitmap = Run(Function() F1.imgDither(src))
            Assert.Equal(0, d.GetPixel(1, 1).A)
            Assert.Equal(64, src.GetPixel(5, 5).R)
        End Using
    End Sub

End Class
