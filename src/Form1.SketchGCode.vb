Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.Reflection
Imports System.Runtime.InteropServices

Partial Public Class Form1

    ''' <summary>
    ''' Writes FileLines as a complete vector program, in the manner of DXF2GCode, from the sketch's
    ''' shapes: their outlines (unless Exclude Outline leaves them to the hatch), hatch lines inside
    ''' closed shapes with Sketch (Hatch), and with Combine Paths the merged outline of overlapping
    ''' shapes. Coordinates are mm with Y counted up from the bottom.
    ''' </summary>
    Sub GenerateSketchGCode()
        gRedraw()
        Dim shapes As New GraphicsPath
        Dim lines As New GraphicsPath
        For i As Integer = 1 To gObjects
            If Strings.Left(gShapeDef(i), 1) = "L" Then lines.AddPath(gPath(i), False) Else shapes.AddPath(gPath(i), False)
        Next
        If ToolStripButton33.Checked AndAlso shapes.PointCount > 0 Then
            ' Only a success replaces the shapes; libgdiplus answers NotImplemented (6).
            Dim nativePathField As FieldInfo = GetType(GraphicsPath).GetField("nativePath", BindingFlags.NonPublic Or BindingFlags.Instance)
            Dim merged As GraphicsPath = CType(shapes.Clone, GraphicsPath)
            If nativePathField IsNot Nothing AndAlso GdipWindingModeOutline(New HandleRef(merged, CType(nativePathField.GetValue(merged), IntPtr)), IntPtr.Zero, 0.25F) = 0 Then shapes = merged
        End If
        Dim tomm As New Matrix(1.0F / gMagX, 0, 0, -1.0F / gMagY, 0, sketchH)
        shapes.Flatten(tomm, 0.02F)
        lines.Flatten(tomm, 0.02F)
        Dim outlines As List(Of PointF()) = SketchFigures(shapes)
        Dim cuts As New List(Of PointF())
        Dim hatch As Boolean = SketchPseudoFilledToolStripMenuItem.Checked
        If Not (hatch AndAlso ExcludeOutlineToolStripMenuItem.Checked) Then cuts.AddRange(outlines)
        cuts.AddRange(SketchFigures(lines))
        If hatch Then
            ' Spacing and direction as drawTrace hatches: 1 mm, narrow half, wide double, custom.
            Dim spc As Single = 1
            If NarrowSpacingToolStripMenuItem.Checked Then spc = 0.5
            If WideSpacingToolStripMenuItem.Checked Then spc = 2
            If CustomSpacingToolStripMenuItem.Checked Then spc = hatchcustomval
            Dim angles() As Single = {0}
            If VerticalLinesToolStripMenuItem.Checked Then
                angles = {90}
            ElseIf DiagonalLinesToolStripMenuItem.Checked Then
                angles = {45}
            ElseIf CrossHatchToolStripMenuItem.Checked Then
                angles = {0, 90}
                If CrossHatchToolStripMenuItem.Text = "Cross Hatch (X)" Then angles = {45, -45}
            End If
            For Each a As Single In angles
                cuts.AddRange(SketchHatch(outlines, a, spc))
            Next
        End If

        WriteVectorGCode("(  Sketch2Gcode for Grbl  )", cuts, sketchW, sketchH, ToolStripMenuItem1.Checked AndAlso Not matchdxf2sketch)
    End Sub

    ' Hatch lines at the given angle and spacing (mm) inside the closed outlines, even-odd as the
    ' canvas fills them; every other line runs back, so the head sweeps to and fro.
    Private Function SketchHatch(ByVal outlines As List(Of PointF()), ByVal angle As Single, ByVal spc As Single) As List(Of PointF())
        Dim hatchLines As New List(Of PointF())
        Dim toLevel As New Matrix
        toLevel.Rotate(-angle)
        Dim back As New Matrix
        back.Rotate(angle)
        Dim turned As New List(Of PointF())
        Dim ymin As Single = Single.MaxValue
        Dim ymax As Single = Single.MinValue
        For Each o As PointF() In outlines
            Dim q() As PointF = CType(o.Clone, PointF())
            toLevel.TransformPoints(q)
            turned.Add(q)
            For Each t As PointF In q
                ymin = Math.Min(ymin, t.Y)
                ymax = Math.Max(ymax, t.Y)
            Next
        Next
        If turned.Count = 0 OrElse spc <= 0 Then Return hatchLines
        Dim n As Integer = 0
        For y As Single = ymin + spc / 2 To ymax Step spc
            Dim xs As New List(Of Single)
            For Each q As PointF() In turned
                For k As Integer = 0 To q.Length - 2
                    If (q(k).Y <= y) <> (q(k + 1).Y <= y) Then xs.Add(q(k).X + (y - q(k).Y) * (q(k + 1).X - q(k).X) / (q(k + 1).Y - q(k).Y))
                Next
            Next
            xs.Sort()
            If n Mod 2 = 1 Then xs.Reverse()
            n += 1
            For k As Integer = 0 To xs.Count - 2 Step 2
                Dim seg() As PointF = {New PointF(xs(k), y), New PointF(xs(k + 1), y)}
                back.TransformPoints(seg)
                hatchLines.Add(seg)
            Next
        Next
        Return hatchLines
    End Function

    ''' <summary>
    ''' Writes the .t2s file LoadSketchT reads: the header with the sketch size, one record per slot
    ''' (slot 0 included) with line breaks as "|", rotation and flip; a template adds its drawing.
    ''' </summary>
    Private Sub SaveSketch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SaveSketch.Click
        SaveFileDialog1.FileName = ""
        SaveFileDialog1.Filter = "Sketch files (*.t2s)|*.t2s|All files (*.*)|*.*"
        SaveFileDialog1.Title = "Save Sketch"
        If SaveFileDialog1.ShowDialog() = DialogResult.Cancel Or SaveFileDialog1.FileName = "" Then Exit Sub
        Dim plt As Boolean = matchdxf2sketch AndAlso templatelines IsNot Nothing AndAlso Not templatelines.Contains("SECTION")
        Dim head As String = "ValleRio Sketch v2"
        If plt Then
            head = "ValleRio TemplateP"
        ElseIf matchdxf2sketch AndAlso templatelines IsNot Nothing Then
            head = "ValleRio Template"
        End If
        Dim sfile As New List(Of String) From {head & "," & sketchW & "," & sketchH}
        For i As Integer = 0 To gObjects
            sfile.Add(gShapeDef(i).Replace(vbCrLf, "|").Replace(vbLf, "|").Replace(vbCr, "|") & "{|}" & gRotate(i) & "{|}" & gFlip(i))
        Next
        If head <> "ValleRio Sketch v2" Then
            ' A PLT template is read back from a line that is exactly "IN;".
            If plt AndAlso Not templatelines.Contains("IN;") Then sfile.Add("IN;")
            sfile.AddRange(templatelines)
        End If
        File.WriteAllLines(SaveFileDialog1.FileName, sfile)
        ToolStripStatusLabel.Text = "Ready"
    End Sub

    Private Sub OpenSketch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OpenSketch.Click
        LoadSketchT()
    End Sub

    ' Generate G-Code: leaves the canvas tools, draws the sketch bare (no selection, preview or grid)
    ' and builds the G-code for the chosen sketch mode.
    Private Sub ToolStripButton25_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton25.Click
        gShapeSelected = -1
        gShapeDef(0) = "X/,0/,0/,0/,0/,0/,0/,0"
        pt1set = False
        ToolStripButton30.Checked = False
        gRedraw()
        If LinesGenerated = False Then ProcessSketchModes()
        ToolStrip1.Visible = True
        MenuStrip1.Enabled = True
        ToolStrip2.Visible = False
    End Sub

    Private Sub SketchFilledToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SketchFilledToolStripMenuItem.Click
        My.Settings.sketchfilled = SketchFilledToolStripMenuItem.Checked
        LinesGenerated = False
        ' The filled G-code rasterises the sketch as last drawn, so it is drawn again in the new mode.
        UpdateImage()
    End Sub

    Private Sub SketchPseudoFilledToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SketchPseudoFilledToolStripMenuItem.Click
        My.Settings.pseudofilled = SketchPseudoFilledToolStripMenuItem.Checked
        LinesGenerated = False
        ' A trace is hatched only as drawTrace draws it: its hatch segments go and it is drawn again on
        ' the picture rebuilt without its red outlines, as Delete redraws a trace.
        If ImageTraced Then
            For i As Integer = PolygonS.Count - 1 To 0 Step -1
                If isHatch(PolygonS(i)) Then PolygonS.RemoveAt(i)
            Next
            adjustimage()
            AdjustedImage = blackwhite(AdjustedImage)
            drawTrace()
        End If
        UpdateImage()
    End Sub

    Private Sub SketchPlusOverlayToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SketchPlusOverlayToolStripMenuItem.Click
        SketchPlusOverlayToolStripMenuItem.Checked = Not SketchPlusOverlayToolStripMenuItem.Checked
        SketchPlus = SketchPlusOverlayToolStripMenuItem.Checked
        LinesGenerated = False
    End Sub

End Class
