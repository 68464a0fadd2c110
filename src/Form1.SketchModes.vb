' Chooses and runs the G-code generators for raster sketch, photo and DXF modes, and also handles
' the menu and toolbar events around them: setting toggles, grid and zoom, arc text editing,
' sketch file loading and DXF segment ordering. ProcessSketchModes builds a scaled bitmap in
' AdjustedImage right before each GenerateGCode call and clears it afterwards. When two outputs
' are combined, it parks one output in combinedFileLines and appends it to FileLines after the
' other generator runs. Most setting toggles copy the menu check state into My.Settings and clear
' LinesGenerated so the next run regenerates output. Sketch objects live in gShapeDef with the
' parallel arrays gRotate, gFlip and atPolyGenerated, which must be resized together whenever
' gObjects changes.
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.FileIO
Imports System.Math
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Sketch"

#Region "New Code"
    ''' <summary>
    ''' Picks the generation path from the filled-sketch menu item, SketchPlus, matchdxf2sketch and
    ''' the SketchMode/VectorMode flags. Every image is resized to sketchW/Resolution by
    ''' sketchH/Resolution, so sketchW 100 with Resolution 0.1 passes a width of 1000.
    ''' </summary>
    Private Sub ProcessSketchModes()
        Dim imggen As Graphics
        Dim line As String

        If SketchFilledToolStripMenuItem.Checked Then
            'Sketch filled code here
            ToolStrip1.Visible = True
            MenuStrip1.Enabled = True
            ToolStrip2.Visible = False
            If SketchPlus Then
                'DXF added to Sketch
                If LoadedImage IsNot Nothing Then
                    ' Both bitmaps get the same size so that drawing the sketch at 0,0 lines it up
                    ' exactly over the loaded image.
                    AdjustedImage = imgResize(SketchImage, sketchW * (1 / Resolution), sketchH * (1 / Resolution))
                    OriginalImage = imgResize(LoadedImage, sketchW * (1 / Resolution), sketchH * (1 / Resolution))
                    ' The sketch is painted onto the resized loaded image, and that merged bitmap
                    ' becomes the single input for the raster pass.
                    imggen = Graphics.FromImage(OriginalImage)
                    imggen.DrawImage(AdjustedImage, 0, 0)
                    AdjustedImage = OriginalImage
                    imggen.Dispose()
                    ' SketchPlusDone is raised before GenerateGCode runs, so the generator sees
                    ' the merged-image state.
                    SketchPlusDone = True
                    GenerateGCode()
                    ' AdjustedImage is cleared after each pass so a stale bitmap is not reused by
                    ' a later run.
                    AdjustedImage = Nothing
                Else
                    ' Without a loaded image, the sketch lines are generated first and kept aside,
                    ' then the raster pass runs on the sketch bitmap alone.
                    GenerateSketchGCode()
                    ' This assignment shares the list object rather than copying it, so the loop
                    ' below appends to whatever list FileLines refers to once GenerateGCode
                    ' returns.
                    combinedFileLines = FileLines
                    AdjustedImage = imgResize(SketchImage, sketchW * (1 / Resolution), sketchH * (1 / Resolution))
                    ' SkipM30 is raised for the raster pass because more lines are appended after
                    ' its output.
                    SkipM30 = True
                    GenerateGCode()
                    AdjustedImage = Nothing
                    ' The saved sketch lines end up after the raster lines.
                    For Each line In combinedFileLines
                        FileLines.Add(line)
                    Next
                End If
            ElseIf matchdxf2sketch Then
                'DXF combined with Sketch
                If PBOriginal.BackgroundImage IsNot Nothing Then
                    ' Same merge as the loaded-image case, but the base is the background of the
                    ' original picture box. Nothing is generated when that background is empty.
                    AdjustedImage = imgResize(SketchImage, sketchW * (1 / Resolution), sketchH * (1 / Resolution))
                    OriginalImage = imgResize(PBOriginal.BackgroundImage, sketchW * (1 / Resolution), sketchH * (1 / Resolution))
                    imggen = Graphics.FromImage(OriginalImage)
                    imggen.DrawImage(AdjustedImage, 0, 0)
                    AdjustedImage = OriginalImage
                    imggen.Dispose()
                    SketchPlusDone = True
                    GenerateGCode()
                    AdjustedImage = Nothing
                End If
            Else
                'DXF Only
                AdjustedImage = imgResize(SketchImage, sketchW * (1 / Resolution), sketchH * (1 / Resolution))
                GenerateGCode()
                AdjustedImage = Nothing
            End If
        Else
            'Photo Mode
            If SketchPlus And LoadedImage IsNot Nothing Then
                'DXF added to Sketch
                If SketchMode Then
                    ' In photo mode the sketch lines come first, then a raster pass on the loaded
                    ' image with SkipM30 set. AdjustedImage and OriginalImage then point to the
                    ' same resized bitmap.
                    GenerateSketchGCode()
                    combinedFileLines = FileLines
                    AdjustedImage = imgResize(LoadedImage, sketchW * (1 / Resolution), sketchH * (1 / Resolution))
                    OriginalImage = AdjustedImage
                    SketchPlusDone = True
                    SkipM30 = True
                    GenerateGCode()
                    AdjustedImage = Nothing
                ElseIf VectorMode Then
                End If
                ' The append runs after whichever inner branch was taken. In VectorMode nothing is
                ' regenerated, so the lines already held in combinedFileLines are appended.
                For Each line In combinedFileLines
                    FileLines.Add(line)
                Next
            ElseIf matchdxf2sketch AndAlso SkipSketchTemplateToolStripMenuItem.Checked = False Then
                'Used by New Sketch option for Template
                'SketchImage has already been created
                VectorMode = True
                ' VectorMode is switched on only for the duration of DXF2GCode and is switched off
                ' again immediately.
                DXF2GCode()
                VectorMode = False
                ' The DXF output is copied item by item into a new list, so it survives FileLines
                ' being replaced on the next step.
                combinedFileLines = New List(Of String)
                For Each line In FileLines
                    combinedFileLines.Add(line)
                Next
                SkipM30 = True
                ' FileLines gets a fresh list before the sketch pass, so the final order is sketch
                ' lines first and DXF lines last.
                FileLines = New List(Of String)
                GenerateSketchGCode()
                For Each line In combinedFileLines
                    FileLines.Add(line)
                Next
                ' The combined output is marked as current here, so it is not regenerated until
                ' something clears the flag.
                LinesGenerated = True
            Else
                ' In plain vector mode this method generates nothing, and the DXF output produced
                ' elsewhere is left as it is.
                If VectorMode Then
                    Exit Sub
                End If
                GenerateSketchGCode()
            End If
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Stores the M30 choice and clears LinesGenerated, forcing regeneration on the next run.
    ''' </summary>
    Private Sub EndProgramM30ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EndProgramM30ToolStripMenuItem.Click
        If EndProgramM30ToolStripMenuItem.Checked = True Then
            My.Settings.m30 = True
        Else
            My.Settings.m30 = False
        End If
        LinesGenerated = False
    End Sub

    ''' <summary>
    ''' Stores the photo mode choice and invalidates the generated lines.
    ''' </summary>
    Private Sub PhotoModeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PhotoModeToolStripMenuItem.Click
        If PhotoModeToolStripMenuItem.Checked = True Then
            My.Settings.photomode = True
        Else
            My.Settings.photomode = False
        End If
        LinesGenerated = False
    End Sub

    ''' <summary>
    ''' Checking overscan forces bidirectional scanning on. Both settings are then written, so the
    ''' stored pair keeps the rule that overscan implies bidirectional.
    ''' </summary>
    Private Sub OverScanToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OverScanToolStripMenuItem.Click
        LinesGenerated = False
        If OverScanToolStripMenuItem.Checked = True Then
            BiDirectionalScanningToolStripMenuItem.Checked = True
        End If
        If BiDirectionalScanningToolStripMenuItem.Checked = True Then
            My.Settings.bidirectional = True
        Else
            My.Settings.bidirectional = False
        End If
        If OverScanToolStripMenuItem.Checked = True Then
            My.Settings.overscan = True
        Else
            My.Settings.overscan = False
        End If
    End Sub

    ''' <summary>
    ''' Counterpart to the overscan handler: unchecking bidirectional also turns overscan off, and
    ''' then both settings are rewritten.
    ''' </summary>
    Private Sub BiDirectionalScanningToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BiDirectionalScanningToolStripMenuItem.Click
        LinesGenerated = False
        If BiDirectionalScanningToolStripMenuItem.Checked = False Then
            OverScanToolStripMenuItem.Checked = False
        Else
        End If
        If BiDirectionalScanningToolStripMenuItem.Checked = True Then
            My.Settings.bidirectional = True
        Else
            My.Settings.bidirectional = False
        End If
        If OverScanToolStripMenuItem.Checked = True Then
            My.Settings.overscan = True
        Else
            My.Settings.overscan = False
        End If
    End Sub


    ''' <summary>
    ''' Draw specifed text along the given path using given brush and font
    ''' Path could be made up of line/curve or other segments
    ''' </summary>
    ''' <param name="text_above_path">Define if text should be drawn above or below 
    ''' the given path</param>
    ''' <param name="start_pp">start path flattend point from where to draw</param>
    ''' <remarks></remarks>
    Private Sub DrawTextOnPath(ByVal gr As Graphics, ByVal brush As Brush, ByVal font As Font, ByVal txt As String, ByVal path As GraphicsPath, ByVal text_above_path As Boolean, ByVal start_pp As Integer, ByVal cw As Boolean, ByVal filled As Boolean)
        Dim textWidth As Single
        Dim cnt As Integer
        ' Spaces become underscores, and the text is reversed when cw is False, so characters come
        ' out in reading order when the path runs the other way.
        txt = Replace(txt, " ", "_")
        If Not cw Then
            txt = StrReverse(txt)
        End If
        ' The path is cloned before Flatten, which changes the path in place, so the caller's path
        ' keeps its curves.
        path = CType(path.Clone, GraphicsPath)
        Dim m As New Matrix
        Dim p1 As PointF
        m.Translate(0, 0)
        ' The flattening tolerance grows with magnification: gMagX 2 gives 0.001. The number of
        ' flattened points therefore depends on zoom.
        path.Flatten(m, 0.0005 * gMagX)
        cnt = 0
        textWidth = gr.MeasureString(txt, font).Width

        If start_pp = -1 Then
            ' With -1 the start is derived as a quarter of the flattened points minus the text
            ' width over gMagX. For example, 400 points, width 60 and gMagX 2 give 100 - 30 = 70,
            ' rounded on assignment to Integer. A given start index is multiplied by 5 instead.
            start_pp = path.PointCount / 4 - gr.MeasureString(txt, font).Width / gMagX
        Else
            start_pp = start_pp * 5
        End If
        ' The start index is clamped into 0 to PointCount-1, so an oversized or negative value
        ' still indexes a real point.
        If start_pp > path.PointCount - 1 Then start_pp = path.PointCount - 1
        If start_pp < 0 Then start_pp = 0
        p1 = path.PathPoints(start_pp)

        ' Each following flattened point is handed on with p1 to DrawTextOnSegment. The loop ends
        ' early only when cnt reaches the text length, so it relies on the callee advancing cnt.
        ' Otherwise it walks every remaining point.
        For i As Integer = start_pp + 1 To path.PointCount - 1
            Dim p2 As PointF = path.PathPoints(i)

            ' Draw character, represeted by prev line series p1-p2
            DrawTextOnSegment(gr, brush, font, txt, cnt, p1, p2, text_above_path, cw, filled)

            ' If whole text is drawn - thats it
            If cnt >= txt.Length Then Exit For
        Next
    End Sub

#End Region

    Private Sub ToolStripButton30_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton30.Click
        'draw grid
        gRedraw()
    End Sub

    ''' <summary>
    ''' A right click flips the grid between 10 and 5. Any value other than 10 becomes 10.
    ''' </summary>
    Private Sub ToolStripButton30_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ToolStripButton30.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            'toggle grid size
            If gridsize = 10 Then
                gridsize = 5
            Else
                gridsize = 10
            End If
            gRedraw()
        End If
    End Sub


#Region "Sketch"

    ''' <summary>
    ''' A right click on a checked button only unchecks it. Otherwise zoommag cycles 1, 2, 5 and
    ''' back to 1, and any other value resets to 1.
    ''' </summary>
    Private Sub ToolStripButton23_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ToolStripButton23.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            If ToolStripButton23.Checked Then
                ToolStripButton23.Checked = False
            ElseIf zoommag = 1 Then
                zoommag = 2
            ElseIf zoommag = 2 Then
                zoommag = 5
            Else
                zoommag = 1
            End If
            gRedraw()
        End If
    End Sub

    Private Sub ToolStripButton37_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton37.Click
        'arc text complete
        arctextediting = False
        ' Finishing arc text rebuilds the polygons and marks every object as generated. It redraws
        ' once with GenSketchCode on, then marks all objects again, turns GenSketchCode off,
        ' clears the selection and redraws for display.
        SketchLoading = True
        ResetSketchPoly()
        For i As Integer = 0 To gObjects
            atPolyGenerated(i) = True
        Next
        GenSketchCode = True
        gRedraw()
        For i As Integer = 0 To gObjects
            atPolyGenerated(i) = True
        Next
        GenSketchCode = False
        gShapeSelected = -1
        gRedraw()
        ToolStrip3.Visible = False
        ToolStrip2.Visible = True
    End Sub

    Private Sub ToolStripButton38_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton38.Click
        'arc text delete
        If Not arctextediting Then
            ' An arc text occupies the selected entry and the entry just before it. The higher
            ' index is removed first so the lower index still points at the right entry.
            gShapeDef.RemoveAt(gShapeSelected)
            gShapeDef.RemoveAt(gShapeSelected - 1)
            ' gObjects is an upper index, so it drops by two. The parallel arrays are shrunk to
            ' match while keeping their remaining values.
            gObjects = gObjects - 2
            ReDim Preserve gRotate(gObjects)
            ReDim Preserve gFlip(gObjects)
            ReDim Preserve atPolyGenerated(gObjects)
            gShapeSelected = -1
            gRedraw()
        Else
            ' While editing, delete restores the line saved before editing began instead of
            ' removing anything, then rebuilds the polygons.
            gShapeDef(gShapeSelected) = savearctextline
            SketchLoading = True
            ResetSketchPoly()
            For i As Integer = 0 To gObjects
                atPolyGenerated(i) = True
            Next
            gShapeSelected = -1
            gRedraw()
        End If
        ToolStrip3.Visible = False
        ToolStrip2.Visible = True
    End Sub

    Private Sub UpdateArcText()
        ' Edits are written only while the arc text toolstrip is visible, so control events fired
        ' at other times leave gShapeDef alone.
        If ToolStrip3.Visible = False Then Exit Sub
        Dim side As Integer
        ' Direction adds 1 and side adds 2, giving codes 0 to 3. For example, direction index 1
        ' with side index 1 stores 3.
        If ArcTextDirection.SelectedIndex = 1 Then side += 1
        If ArcTextSide.SelectedIndex = 1 Then side += 2
        ' Shape records are "/,"-separated fields. Only records whose first field is "A" are
        ' rewritten, in fields 2 to 7, and the joined string goes through gTemp into
        ' ChangeShapeDef.
        Dim in_str() As String = Split(gShapeDef(gShapeSelected), "/,")
        If in_str(0) = "A" Then
            in_str(2) = ArcTextBox.Text
            in_str(3) = FontCB2.Text
            in_str(4) = Val(FontSize2.Text)
            in_str(5) = FontStyle2.SelectedIndex
            in_str(6) = ArcTextNumeric.Value
            in_str(7) = side
            gTemp = String.Join("/,", in_str)
            ChangeShapeDef()
        End If
    End Sub

    Private Sub FontCB2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FontCB2.SelectedIndexChanged
        ' Each arc text control routes its change event to the same update, so any single edit
        ' rewrites the whole record.
        UpdateArcText()
    End Sub

    Private Sub FontSize2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FontSize2.SelectedIndexChanged
        UpdateArcText()
    End Sub

    Private Sub FontStyle2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FontStyle2.SelectedIndexChanged
        UpdateArcText()
    End Sub

    Private Sub ArcTextDirection_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ArcTextDirection.SelectedIndexChanged
        UpdateArcText()
    End Sub

    Private Sub ArcTextSide_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ArcTextSide.SelectedIndexChanged
        UpdateArcText()
    End Sub

    Private Sub ArcTextNumeric_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ArcTextNumeric.ValueChanged
        UpdateArcText()
    End Sub

    Private Sub ArcTextBox_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ArcTextBox.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The text box commits only on Enter or when it loses focus, not on every keystroke.
            UpdateArcText()
        End If
    End Sub

    Private Sub ArcTextBox_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ArcTextBox.LostFocus
        ' Losing focus commits typed text that was never confirmed with Enter.
        UpdateArcText()
    End Sub

#End Region

    Private Sub RelocateOriginToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RelocateOriginToolStripMenuItem.Click
        ' The setting is always stored. The DXF is relocated, redrawn and regenerated, in that
        ' order, only when the option is turned on and no template DXF is matched to a sketch.
        ' Unchecking does not move the origin back.
        If RelocateOriginToolStripMenuItem.Checked = True Then
            My.Settings.relocateorigin = True
        Else
            My.Settings.relocateorigin = False
        End If
        If RelocateOriginToolStripMenuItem.Checked = True Then
            If matchdxf2sketch = False Then
                DXFRelocateOrigin()
                drawDXF()
                DXF2GCode()
            End If
        End If
    End Sub

    Private Sub ReverseDXFPathsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReverseDXFPathsToolStripMenuItem.Click
        If ReverseDXFPathsToolStripMenuItem.Checked = True Then
            ' These two handlers only persist the reverse options. They take effect on the next
            ' DXF processing run.
            My.Settings.revdxfpaths = True
        Else
            My.Settings.revdxfpaths = False
        End If
    End Sub

    Private Sub ReverseDXFSegmentsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReverseDXFSegmentsToolStripMenuItem.Click
        If ReverseDXFSegmentsToolStripMenuItem.Checked = True Then
            My.Settings.revdxfseg = True
        Else
            My.Settings.revdxfseg = False
        End If
    End Sub

    Private Sub ResetSketchPoly()
        ' Clears the generated polygon list and shrinks atPolyGenerated and atPolyParent to one
        ' element. It then redraws once with GenSketchCode on so the polygons are rebuilt from
        ' gShapeDef.
        PolygonS = New List(Of String)
        ReDim atPolyGenerated(0)
        ReDim atPolyParent(0)
        GenSketchCode = True
        gRedraw()
        GenSketchCode = False
    End Sub

    Private Sub ToolStripButton16_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ToolStripButton16.MouseDown
        ' A right click loads a sketch file. Other buttons do nothing here.
        If e.Button = Windows.Forms.MouseButtons.Right Then LoadSketchT()
    End Sub

    Private Sub LoadSketchT()
        ' Load Sketch File
        Dim NewFileOK As Boolean
        Dim sanswer As DialogResult

        ' With dxfautoload set, the overwrite prompt and file dialog are skipped, and the file
        ' name already in OpenFileDialog1 is used.
        If dxfautoload = False Then
            ' The overwrite question is asked only when objects exist and silent mode is off.
            If gObjects > 0 AndAlso SilentModeToolStripMenuItem.Checked = False Then
                sanswer = MessageBox.Show("Current sketch will be overwritten, continue?", "Open Sketch", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If sanswer <> Windows.Forms.DialogResult.Yes Then Exit Sub
            End If

            OpenFileDialog1.Filter = "Sketch files (*.t2s)|*.t2s|All files (*.*)|*.*"
            OpenFileDialog1.FileName = ""
            Dim result As DialogResult = OpenFileDialog1.ShowDialog()
            If result = Windows.Forms.DialogResult.OK Then
                NewFileOK = True
            Else
                NewFileOK = False
            End If
        Else
            NewFileOK = True
        End If

        Dim dataposstart As Integer = 0
        ' An empty file name stops the load even when the dialog or autoload reported success.
        If NewFileOK AndAlso OpenFileDialog1.FileName <> "" Then
            Try
                matchdxf2sketch = False
                Dim arrLines() As String = File.ReadAllLines(OpenFileDialog1.FileName)
                ' Header line fields 1 and 2, split on commas, are the sketch width and height.
                If Strings.Left(arrLines(0), 18) = "ValleRio Sketch v2" Then
                    If matchdxf2sketch = True Then
                        PBOriginal.BackgroundImage = Nothing
                        matchdxf2sketch = False
                    Else
                        PBOriginal.BackgroundImage = Nothing
                    End If
                    TraceMode = False
                    ImageTraced = False
                    TraceImageToolStripMenuItem.Checked = False
                    sloading = True
                    sketchW = arrLines(0).Split(",")(1)
                    sketchH = arrLines(0).Split(",")(2)
                    PrepareSketch()
                    dataposstart = 1
                    gObjects = arrLines.Count - 2

                ElseIf Strings.Left(arrLines(0), 17) = "ValleRio Template" Then
                    'New code for saving Sketch with DXF in a single file
                    sketchW = arrLines(0).Split(",")(1)
                    sketchH = arrLines(0).Split(",")(2)
                    matchdxf2sketch = True
                    ' The 18-character test separates the PLT template, because "ValleRio Template"
                    ' matches both kinds.
                    If Strings.Left(arrLines(0), 18) = "ValleRio TemplateP" Then
                        ' Which reader runs depends on the eighteenth header character. The reader
                        ' fills FileLines with the embedded drawing's output.
                        ReadPLTFile()
                    Else
                        ReadDXFFile()
                    End If
                    ' The drawing lines are appended to combinedFileLines, which is created if
                    ' absent. Existing entries are kept.
                    For Each line As String In FileLines
                        If combinedFileLines Is Nothing Then
                            combinedFileLines = New List(Of String)
                        End If
                        combinedFileLines.Add(line)
                    Next
                    PBOriginal.BackgroundImageLayout = ImageLayout.Zoom
                    TraceMode = False
                    ImageTraced = False
                    TraceImageToolStripMenuItem.Checked = False
                    sloading = True
                    PrepareSketch()
                    dataposstart = 1
                    gObjects = dxfstartline - 2
                Else
                    ' Any other header is rejected before the current sketch is cleared.
                    MessageBox.Show("Obsolete Sketch Format", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    sloading = False
                    Exit Sub
                End If

                ' The current shapes, paths and selection are wiped only after the header has been
                ' accepted.
                gShapeDef.Clear()
                gPath.Clear()
                gShapeSelected = -1
                pt1set = False
                ReDim gRotate(gObjects)
                ReDim gFlip(gObjects)
                ReDim atPolyGenerated(gObjects)

                Dim splitrecords() As String
                For i As Integer = 0 To gObjects
                    ' Each record holds the shape definition, rotation and flip, separated by
                    ' "{|}". A "|" inside the definition is turned back into a line break.
                    splitrecords = Split(arrLines(i + dataposstart), "{|}")
                    gShapeDef.Add(splitrecords(0))
                    gRotate(i) = splitrecords(1)
                    gFlip(i) = splitrecords(2)
                    atPolyGenerated(i) = False
                    gShapeDef(i) = Replace(gShapeDef(i), "|", vbCrLf, , , CompareMethod.Text)
                Next
                OpenFileDialog1.Dispose()
            Catch ex As Exception
                ' Any failure in reading or converting, such as a short file, a missing field or a
                ' bad number, reports an invalid file and resets the sketch.
                MessageBox.Show("Invalid file.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ResetSketch()
                OpenFileDialog1.Dispose()
                Exit Sub
            End Try

            ' After a successful load the polygons are rebuilt from the new definitions. Every
            ' object is then marked generated before the display redraw.
            SketchLoading = True
            ResetSketchPoly()

            For i As Integer = 0 To gObjects
                atPolyGenerated(i) = True
            Next

            gRedraw()
        End If
    End Sub

#Region "DXF Optimization"
    Private Sub DXFOptimizerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DXFOptimizerToolStripMenuItem.Click
        ' Enabling the optimizer reorders the current segments at once and regenerates G-code.
        ' Disabling it only stores the setting and does not restore the old order.
        If DXFOptimizerToolStripMenuItem.Checked = True Then
            My.Settings.dxfoptimize = True
        Else
            My.Settings.dxfoptimize = False
        End If

        If DXFOptimizerToolStripMenuItem.Checked = True Then
            OptimizeDXF()
            DXF2GCode()
        End If
    End Sub

    ''' <summary>
    ''' Greedy nearest-neighbour ordering of DXFPoints entries of the form "x1,y1,x2,y2,colour".
    ''' Each pass takes the segment whose start, or end when reversal is allowed, lies closest to
    ''' the current point, moves the current point to its far end and removes it. The work grows
    ''' with the square of the segment count.
    ''' </summary>
    Private Sub OptimizeDXF()

        If DXFPoints Is Nothing Then Exit Sub

        Dim sP1() As String
        Dim currlayer As Integer = 5
        Dim currentLayerNumber As Integer = 0
        Dim layerHasSegment As Boolean = False
        Dim x As Integer
        Dim dist As Single
        Dim reverse As Boolean

        Dim point0 As PointF
        Dim currPoint As PointF
        Dim closestDistance As Single
        Dim closestPointNumber As Integer

        Dim c As Integer

        Dim optimzedDXFList As List(Of String)

        c = DXFPoints.Count

        ' The starting point is a bounding-box corner, the drawing centre, or the first segment's
        ' start when no start point change is chosen.
        If ChangeStartPointToolStripMenuItem.Checked Then
            If CornerStartPointToolStripMenuItem.Checked Then
                If LowerRightToolStripMenuItem.Checked = True Then
                    point0 = New PointF(maxx, miny)
                ElseIf UpperLeftToolStripMenuItem.Checked = True Then
                    point0 = New PointF(minx, maxy)
                ElseIf UpperRightToolStripMenuItem.Checked = True Then
                    point0 = New PointF(maxx, maxy)
                Else
                    point0 = New PointF(minx, miny)
                End If
            Else
                If AbsoluteToolStripMenuItem.Checked = True Then
                    ' The absolute centre halves maxx and maxy. The relative centre uses the box
                    ' midpoint, so minx 10 and maxx 30 give 20.
                    point0 = New PointF(maxx / 2, maxy / 2)
                Else
                    point0 = New PointF(minx + ((maxx - minx) / 2), miny + ((maxy - miny) / 2))
                End If
            End If
        Else
            sP1 = DXFPoints(0).Split(",")
            point0 = New PointF(sP1(0), sP1(1))
        End If

        optimzedDXFList = New List(Of String)()

        ToolStripStatusLabel.Text = "Optimizing DXF..."
        Me.Refresh()

        While DXFPoints.Count > 0

            ' The sentinel distance is reset on every pass, as is the flag showing whether the
            ' current layer still has segments.
            closestDistance = 999999.0
            layerHasSegment = False

            For x = 0 To DXFPoints.Count - 1
                sP1 = DXFPoints(x).Split(",")

                ' With layers on, colours map to priorities: 2 to 5, 3 to 4, 5 to 3, 6 or 30 to 2,
                ' 1 to 1, and anything else to 0. Only segments of the current priority are
                ' eligible, starting at 5.
                If UseLayersToolStripMenuItem.Checked Then
                    If sP1(4) = 2 Then
                        currentLayerNumber = 5
                    ElseIf sP1(4) = 3 Then
                        currentLayerNumber = 4
                    ElseIf sP1(4) = 5 Then
                        currentLayerNumber = 3
                    ElseIf sP1(4) = 6 Or sP1(4) = 30 Then
                        currentLayerNumber = 2
                    ElseIf sP1(4) = 1 Then
                        currentLayerNumber = 1
                    Else
                        currentLayerNumber = 0
                    End If

                    If currentLayerNumber <> currlayer Then
                        Continue For
                    End If

                    layerHasSegment = True
                End If

                currPoint = New PointF(sP1(0), sP1(1))
                dist = Sqrt((Abs(currPoint.X - point0.X) ^ 2) + (Abs(currPoint.Y - point0.Y) ^ 2))
                If dist < closestDistance Then
                    closestPointNumber = x
                    reverse = False
                    closestDistance = dist
                    ' A distance of zero cannot be beaten, so the scan stops early.
                    If dist = 0 Then Exit For
                End If
                If AllowReverseToolStripMenuItem.Checked Then
                    currPoint = New PointF(sP1(2), sP1(3))
                    dist = Sqrt((Abs(currPoint.X - point0.X) ^ 2) + (Abs(currPoint.Y - point0.Y) ^ 2))
                    If dist < closestDistance Then
                        closestPointNumber = x
                        reverse = True
                        closestDistance = dist
                        If dist = 0 Then Exit For
                    End If
                End If

            Next

            ' A pass that finds no segment in the current layer consumes nothing and just steps
            ' down one layer. Layers are drained from 5 to 0, and every leftover colour maps to 0.
            If UseLayersToolStripMenuItem.Checked = True AndAlso layerHasSegment = False Then
                If currlayer > 0 Then
                    currlayer -= 1
                End If
            Else
                sP1 = DXFPoints(closestPointNumber).Split(",")
                If reverse = False Then
                    optimzedDXFList.Add(DXFPoints.Item(closestPointNumber))
                    point0 = New PointF(sP1(2), sP1(3))
                Else
                    ' A reversed segment is stored with its endpoints swapped. From current point
                    ' (0,0), "5,5,1,1,7" has an end 1.41 away against a start 7.07 away, so it
                    ' becomes "1,1,5,5,7" and the current point moves to (5,5).
                    optimzedDXFList.Add(sP1(2) & "," & sP1(3) & "," & sP1(0) & "," & sP1(1) & "," & sP1(4))
                    point0 = New PointF(sP1(0), sP1(1))
                End If
                DXFPoints.RemoveAt(closestPointNumber)
            End If

            'percent complete
            If DXFPoints.Count = CInt(c * 0.9) Then
                ToolStripStatusLabel.Text = "Optimizing DXF... 10% complete"
                Me.Refresh()
            End If
            If DXFPoints.Count = CInt(c * 0.8) Then
                ToolStripStatusLabel.Text = "Optimizing DXF... 20% complete"
                Me.Refresh()
            End If
            If DXFPoints.Count = CInt(c * 0.7) Then
                ToolStripStatusLabel.Text = "Optimizing DXF... 30% complete"
                Me.Refresh()
            End If
            If DXFPoints.Count = CInt(c * 0.6) Then
                ToolStripStatusLabel.Text = "Optimizing DXF... 40% complete"
                Me.Refresh()
            End If
            If DXFPoints.Count = CInt(c * 0.5) Then
                ToolStripStatusLabel.Text = "Optimizing DXF... 50% complete"
                Me.Refresh()
            End If
            If DXFPoints.Count = CInt(c * 0.4) Then
                ToolStripStatusLabel.Text = "Optimizing DXF... 60% complete"
                Me.Refresh()
            End If
            If DXFPoints.Count = CInt(c * 0.3) Then
                ToolStripStatusLabel.Text = "Optimizing DXF... 70% complete"
                Me.Refresh()
            End If
            If DXFPoints.Count = CInt(c * 0.2) Then
                ToolStripStatusLabel.Text = "Optimizing DXF... 80% complete"
                Me.Refresh()
            End If
            If DXFPoints.Count = CInt(c * 0.1) Then
                ToolStripStatusLabel.Text = "Optimizing DXF... 90% complete"
                Me.Refresh()
            End If
        End While

        'when finished return array of optimized DXF segments
        If DeleteDuplicatesToolStripMenuItem.Checked Then
            ' Distinct drops only exact string duplicates. A segment and its reversed copy differ
            ' as strings, so both remain.
            DXFPoints = optimzedDXFList.Distinct().ToList()
        Else
            DXFPoints = optimzedDXFList
        End If

        ToolStripStatusLabel.Text = "Ready"
    End Sub
#End Region

    Private Sub ToolStripButton9_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ToolStripButton9.MouseDown
        'zoom
        If VectorMode AndAlso ToolStripButton9.Checked Then
            'reset
            gMagX = 1
            gMagY = 1
            drawDXF()
        ElseIf VectorMode And e.Button = Windows.Forms.MouseButtons.Right Then
            'zoom
            If gMagX = 1 Then
                gMagX = 2
                gMagY = 2
            ElseIf gMagX = 2 Then
                gMagX = 5
                gMagY = 5
            Else
                gMagX = 1
                gMagY = 1
            End If
            drawDXF()
        End If
    End Sub


    Private Sub AllowReverseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllowReverseToolStripMenuItem.Click
        ' These handlers only store the optimizer and unit options. They are read the next time
        ' the DXF is processed.
        If AllowReverseToolStripMenuItem.Checked = True Then
            My.Settings.dxfoptrev = True
        Else
            My.Settings.dxfoptrev = False
        End If
    End Sub

    Private Sub ChangeStartPointToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChangeStartPointToolStripMenuItem.Click
        If ChangeStartPointToolStripMenuItem.Checked = True Then
            My.Settings.dxfoptstart = True
        Else
            My.Settings.dxfoptstart = False
        End If
    End Sub

    Private Sub OverrideDXFUnitsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OverrideDXFUnitsToolStripMenuItem.Click
        If OverrideDXFUnitsToolStripMenuItem.Checked = True Then
            My.Settings.dxfoverrideunits = True
        Else
            My.Settings.dxfoverrideunits = False
        End If
    End Sub

End Class
