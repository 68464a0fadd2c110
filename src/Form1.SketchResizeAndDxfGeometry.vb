' Rescales the sketch, transforms imported DXF geometry, provides the angle helpers used for DXF
' offsetting, and saves a number of menu options to My.Settings. Sketch shapes live in gShapeDef
' as text records whose fields are separated by "/,", with live shapes at indexes 1 through
' gObjects and slot 0 kept as a scratch record. DXF segments live in DXFPoints as comma-separated
' "x1,y1,x2,y2" strings, and their bounds are held in minx, miny, maxx and maxy, which each
' transform must keep in step with the points. Most geometry changes end by calling drawDXF and
' then DXF2GCode, and most output-related options reset LinesGenerated.
Imports Microsoft.Win32
Imports System.IO.Ports
Imports System.Threading
Imports System.Drawing.Drawing2D
Imports System.Math
Imports System.Array
Imports CsPotrace
Imports System.Drawing.Imaging
Imports System.Drawing.Text
Imports System.Security.Permissions
Imports System.Management
Imports System.Net
Imports System.Net.Sockets


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows Form5 modally in mode 3 to get a new sketch size, then rescales the sketch and, when
    ''' matchdxf2sketch is set, the imported DXF by the same factor.
    ''' </summary>
    Private Sub ToolStripButton32_Click(sender As Object, e As EventArgs) Handles ToolStripButton32.Click

        ' change sketch size
        Enabled = False
        form5mode = 3
        Form5.ShowDialog(Me)

        ' Both entries equal to the current size means there is nothing to scale, so the handler
        ' returns before any shape is touched.
        If CDbl(Form5.NSWidth.Text) = sketchW AndAlso CDbl(Form5.NSHeight.Text) = sketchH Then
            'size unchanged, nothing to rescale
            Return
        End If

        ' The factor is the new width over the old width, rounded to two places, so only width
        ' drives it. For example, 200 to 300 gives 1.5, and 300 to 100 gives 0.33. sketchW must
        ' still hold the old width here, which is why ResizeSketchS reads it before overwriting
        ' it.
        dxfscalex = Decimal.Round(CDec(Val(Form5.NSWidth.Text) / sketchW), 2, MidpointRounding.AwayFromZero)

        ResizeSketchS()
        If matchdxf2sketch = True Then
            dxfscaley = dxfscalex
            ' The DXF gets a uniform factor because dxfscaley is copied from the width-based
            ' dxfscalex just before the resize.
            DXFResize()
            'Update imported DXF

            PBOriginal.BackgroundImageLayout = ImageLayout.Zoom
        End If


    End Sub

    ''' <summary>
    ''' Applies dxfscalex to every sketch shape record, then resets the toolbar, selection and
    ''' polygon cache and redraws.
    ''' </summary>
    Private Sub ResizeSketchS()


        ' The factor is recomputed from Form5 while sketchW still holds the old width; moving this
        ' after the next two assignments would make it 1.
        If matchdxf2sketch = True Then
            dxfscalex = Decimal.Round(CDec(Val(Form5.NSWidth.Text) / sketchW), 2, MidpointRounding.AwayFromZero)
        Else
            dxfscalex = Decimal.Round(CDec(Val(Form5.NSWidth.Text) / sketchW), 2, MidpointRounding.AwayFromZero)
        End If
        ' The new size is stored only after the factor is computed, and the shape loop below uses
        ' that factor rather than these values.
        sketchW = Form5.NSWidth.Text
        sketchH = Form5.NSHeight.Text
        Dim lines() As String
        Dim i As Integer

        ' Field 0 of each record is its type tag. "L" and the default branch scale fields 1 to 4,
        ' "A" rescales only field 4, and "T" scales fields 1 and 2 plus field 5. Val turns
        ' non-numeric fields into 0. For example, an "L" record 10,20,30,40 at factor 1.5 becomes
        ' 15,30,45,60.
        If gObjects >= 1 Then
            For i = 1 To gObjects
                lines = Split(gShapeDef(i), "/,")
                If lines(0) = "L" Then
                    lines(1) = Val(lines(1)) * dxfscalex
                    lines(2) = Val(lines(2)) * dxfscalex
                    lines(3) = Val(lines(3)) * dxfscalex
                    lines(4) = Val(lines(4)) * dxfscalex
                    gTemp = String.Join("/,", lines)
                    gShapeDef(i) = gTemp
                ElseIf lines(0) = "A" Then  'need to also adjust radius on arcs

                    ' Only field 4 of an arc changes, rounded to a whole number away from zero.
                    ' For example, 25 × 0.33 = 8.25 becomes 8, and 10 × 1.25 = 12.5 becomes 13.
                    lines(4) = Decimal.Round(CDec(Val(lines(4)) * dxfscalex), 0, MidpointRounding.AwayFromZero)
                    gTemp = String.Join("/,", lines)
                    gShapeDef(i) = gTemp
                ElseIf lines(0) = "T" Then  'adjust point size
                    lines(1) = Val(lines(1)) * dxfscalex
                    lines(2) = Val(lines(2)) * dxfscalex
                    ' Field 5 of a text record is rounded to a whole number, while its position
                    ' fields 1 and 2 keep the fractional product.
                    lines(5) = Decimal.Round(CDec(Val(lines(5)) * dxfscalex), 0, MidpointRounding.AwayFromZero)
                    gTemp = String.Join("/,", lines)
                    gShapeDef(i) = gTemp
                Else
                    lines(1) = Val(lines(1)) * dxfscalex
                    lines(2) = Val(lines(2)) * dxfscalex
                    lines(3) = Val(lines(3)) * dxfscalex
                    lines(4) = Val(lines(4)) * dxfscalex
                    gTemp = String.Join("/,", lines)
                    gShapeDef(i) = gTemp
                End If
            Next
        End If
        'update controls
        ToolStripButton17.Checked = True 'zoom enlarge
        ' Only ToolStripButton17 is left checked, and the font controls are hidden, so no editing
        ' tool stays active across the resize.
        ToolStripButton18.Checked = False  'zoom shrink
        ToolStripButton19.Checked = False
        ToolStripButton20.Checked = False
        ToolStripButton21.Checked = False
        ToolStripButton22.Checked = False
        FontCB.Visible = False
        FontSize.Visible = False
        FontStyle.Visible = False
        gShapeSelected = -1 'nothing is selected


        ' Slot 0 is reset to an "X" record with seven zero fields so that no scratch shape carries
        ' the old scale.
        gShapeDef(0) = "X/,0/,0/,0/,0/,0/,0/,0"

        pt1set = False 'allow user to start new shape by clicking on first point to create

        ' SketchLoading is raised before ResetSketchPoly is called, and the flags below are set
        ' before gRedraw runs.
        SketchLoading = True
        ResetSketchPoly()
        'atPolyGenerated  true to Show not updating thread it gObjects
        For i = 0 To gObjects
            atPolyGenerated(i) = True
        Next

        gRedraw()

    End Sub

    ''' <summary>
    ''' Loads the selected arc-text record into the ToolStrip3 editors and switches the toolbars.
    ''' gShapeSelected must index a record with at least eight fields.
    ''' </summary>
    Private Sub EditArcText()
        Dim line() As String

        'arc/H/Text /Font / 5/ 3/ 0/12.5/ xy
        line = Split(gShapeDef(gShapeSelected), "/,")
        ' The unedited record is kept in savearctextline, and the shape's atPolyGenerated flag is
        ' cleared while it is being edited.
        savearctextline = gShapeDef(gShapeSelected)
        atPolyGenerated(gShapeSelected) = False
        ' The numeric host is inserted at position 5 only while the strip holds fewer than nine
        ' items, so calling this again does not add it again once that count is reached.
        If ToolStrip3.Items.Count < 9 Then
            ToolStrip3.Items.Insert(5, New ToolStripControlHost(ArcTextNumeric))
        End If
        ArcTextBox.Text = line(2)
        ' Field 7 is a code from 0 to 3. Values of 2 or 3 pick side 1, and values of 1 or 3 pick
        ' direction 1. For example, 0 gives side 0 with direction 0, and 3 gives side 1 with
        ' direction 1.
        If line(7) >= 2 Then
            ArcTextSide.SelectedIndex = 1
        Else
            ArcTextSide.SelectedIndex = 0
        End If

        If line(7) = 1 Or line(7) = 3 Then
            ArcTextDirection.SelectedIndex = 1
        Else
            ArcTextDirection.SelectedIndex = 0
        End If
        ArcTextNumeric.Value = line(6)
        ' The index is looked up in FontCB but applied to FontCB2, so both lists must hold the
        ' fonts in the same order. FindString returns -1 when nothing matches, which leaves no
        ' selection.
        FontCB2.SelectedIndex = FontCB.FindString(line(3))
        ' Field 4 holds a 1-based size position. For example, 12 selects index 11.
        FontSize2.SelectedIndex = line(4) - 1
        FontStyle2.SelectedIndex = line(5)
        arctextediting = True
        ToolStrip2.Visible = False
        ToolStrip3.Visible = True
        ArcTextBox.Focus()
    End Sub

    ''' <summary>
    ''' Copies the item's Checked state into the setting. Unlike the output options further down, it
    ''' leaves LinesGenerated alone.
    ''' </summary>
    Private Sub SilentModeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SilentModeToolStripMenuItem.Click
        If SilentModeToolStripMenuItem.Checked = True Then
            My.Settings.silentmode = True
        Else
            My.Settings.silentmode = False
        End If
    End Sub

    Private Sub DeleteDuplicatesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteDuplicatesToolStripMenuItem.Click
        If DeleteDuplicatesToolStripMenuItem.Checked = True Then
            My.Settings.dxfdeldupe = True
        Else
            My.Settings.dxfdeldupe = False
        End If
    End Sub

    Private Sub AdvancedAutoJoinToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AdvancedAutoJoinToolStripMenuItem.Click
        If AdvancedAutoJoinToolStripMenuItem.Checked = True Then
            My.Settings.dxfadvjoin = True
        Else
            My.Settings.dxfadvjoin = False
        End If
    End Sub

    ''' <summary>
    ''' LinesGenerated is reset here as it is for the other output options in this file.
    ''' </summary>
    Private Sub DXFColorsForFeedRateToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DXFColorsForFeedRateToolStripMenuItem.Click
        LinesGenerated = False
        If DXFColorsForFeedRateToolStripMenuItem.Checked = True Then
            My.Settings.dxfcolorfeed = True
        Else
            My.Settings.dxfcolorfeed = False
        End If

    End Sub

    Private Sub ToolStripButton20_MouseDown(sender As Object, e As MouseEventArgs) Handles ToolStripButton20.MouseDown

    End Sub

    ''' <summary>
    ''' Sets Form2's caption before showing it modally.
    ''' </summary>
    Private Sub RegisterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RegisterToolStripMenuItem.Click

        Form2.Text = "RegQuick"
        Form2.ShowDialog(Me)

    End Sub

    Private Sub RapidBlankToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RapidBlankToolStripMenuItem.Click
        If RapidBlankToolStripMenuItem.Checked = True Then
            My.Settings.rapidblank = True
        Else
            My.Settings.rapidblank = False
        End If
        LinesGenerated = False
    End Sub

    ''' <summary>
    ''' Checking swap also checks the vector-feed item and turns on vectorfeed. Unchecking swap
    ''' clears only vfxyswap and leaves vector feed as it was.
    ''' </summary>
    Private Sub SwapXYToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SwapXYToolStripMenuItem.Click
        If SwapXYToolStripMenuItem.Checked = True Then
            VectorFeedRateToolStripMenuItem.Checked = True
        End If
        If SwapXYToolStripMenuItem.Checked = True Then
            My.Settings.vectorfeed = True
            My.Settings.vfxyswap = True
        Else
            My.Settings.vfxyswap = False
        End If
        LinesGenerated = False
    End Sub

    Private Sub VectorFeedRateToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VectorFeedRateToolStripMenuItem.Click
        If VectorFeedRateToolStripMenuItem.Checked = True Then
            My.Settings.vectorfeed = True
        Else
            My.Settings.vectorfeed = False
        End If
        LinesGenerated = False
    End Sub

    ''' <summary>
    ''' Only Enter commits the value, but LinesGenerated is reset on every key that reaches this
    ''' handler.
    ''' </summary>
    Private Sub VFRPercentage_KeyDown(sender As Object, e As KeyEventArgs) Handles VFRPercentage.KeyDown
        If e.KeyCode = Keys.Enter Then
            Try
                ' Val returns 0 for text with no leading number instead of throwing, so "abc"
                ' becomes 0 and is then raised to 10.
                vfrp = Val(VFRPercentage.Text)
            Catch ex As Exception
                vfrp = My.Settings.vfrp
            End Try

            ' The value is clamped to 10–500. For example, "750" becomes 500 and "5" becomes 10.
            ' The clamped value is saved and written back to the box so it shows what is stored.
            If vfrp < 10 Then
                vfrp = 10
            End If
            If vfrp > 500 Then
                vfrp = 500
            End If
            My.Settings.vfrp = vfrp
            VFRPercentage.Text = vfrp.ToString
            ' Hides the drop-down that owns the box once the value is committed.
            VFRPercentage.Owner.Hide()

        End If
        LinesGenerated = False
    End Sub

    ''' <summary>
    ''' Applies the same parse, clamp and save as the Enter path when focus leaves, but does not
    ''' hide the owner.
    ''' </summary>
    Private Sub VFRPercentage_LostFocus(sender As Object, e As EventArgs) Handles VFRPercentage.LostFocus
        Try
            vfrp = Val(VFRPercentage.Text)
        Catch ex As Exception
            vfrp = My.Settings.vfrp
        End Try

        If vfrp < 10 Then
            vfrp = 10
        End If
        If vfrp > 500 Then
            vfrp = 500
        End If
        My.Settings.vfrp = vfrp
        VFRPercentage.Text = vfrp.ToString

        LinesGenerated = False
    End Sub

    Private Sub LaserPowerVFRToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LaserPowerVFRToolStripMenuItem.Click
        If LaserPowerVFRToolStripMenuItem.Checked = True Then
            My.Settings.vfrlaser = True
        Else
            My.Settings.vfrlaser = False
        End If
        LinesGenerated = False
    End Sub

    Private Sub UseAbsoluteToolStripMenuItem_Click_1(sender As Object, e As EventArgs) Handles UseAbsoluteToolStripMenuItem.Click
        LinesGenerated = False
        If UseAbsoluteToolStripMenuItem.Checked = True Then
            My.Settings.adjpctabs = True
        Else
            My.Settings.adjpctabs = False
        End If

    End Sub

    ''' <summary>
    ''' Works like the VFRPercentage handler, but clamps to 0–100 and stores the value in
    ''' My.Settings.abspca. For example, "150" becomes 100 and "-5" becomes 0.
    ''' </summary>
    Private Sub AbsCPA_KeyDown(sender As Object, e As KeyEventArgs) Handles AbsCPA.KeyDown
        If e.KeyCode = Keys.Enter Then
            Try
                abscpav = Val(AbsCPA.Text)
            Catch ex As Exception
                abscpav = My.Settings.abspca
            End Try

            If abscpav < 0 Then
                abscpav = 0
            End If
            If abscpav > 100 Then
                abscpav = 100
            End If
            My.Settings.abspca = abscpav
            AbsCPA.Text = abscpav.ToString
            AbsCPA.Owner.Hide()

        End If
        LinesGenerated = False
    End Sub

    ''' <summary>
    ''' Applies the same 0–100 clamp when focus leaves, without hiding the drop-down.
    ''' </summary>
    Private Sub AbsCPA_LostFocus(sender As Object, e As EventArgs) Handles AbsCPA.LostFocus
        Try
            abscpav = Val(AbsCPA.Text)
        Catch ex As Exception
            abscpav = My.Settings.abspca
        End Try

        If abscpav < 0 Then
            abscpav = 0
        End If
        If abscpav > 100 Then
            abscpav = 100
        End If
        My.Settings.abspca = abscpav
        AbsCPA.Text = abscpav.ToString

        LinesGenerated = False
    End Sub

    Private Sub SkipMinimumPowerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SkipMinimumPowerToolStripMenuItem.Click
        LinesGenerated = False
        If SkipMinimumPowerToolStripMenuItem.Checked = True Then
            My.Settings.dxfskipminpower = True
        Else
            My.Settings.dxfskipminpower = False
        End If
    End Sub

    Private Sub SkipSketchTemplateToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SkipSketchTemplateToolStripMenuItem.Click
        If SkipSketchTemplateToolStripMenuItem.Checked = True Then
            My.Settings.skipsketcht = True
        Else
            My.Settings.skipsketcht = False
        End If

        LinesGenerated = False
    End Sub

    Private Sub MmSquareToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MmSquareToolStripMenuItem.Click
        ' The bundled file path is passed through VectorFileName, which is set just before
        ' ImportDXF is called. The same pattern is used by the sample handlers below.
        VectorFileName = Application.StartupPath & "\resources\10x10Square.dxf"
        ImportDXF()
    End Sub

    Private Sub GreyscaleImageToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GreyscaleImageToolStripMenuItem.Click
        ' Sets loadsamples to 1 before calling OpenImage.
        loadsamples = 1
        OpenImage()
    End Sub

    Private Sub MmSquareToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles MmSquareToolStripMenuItem1.Click
        VectorFileName = Application.StartupPath & "\resources\50x50Square.dxf"
        ImportDXF()
    End Sub

    Private Sub MmDiameterCircleToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MmDiameterCircleToolStripMenuItem.Click
        VectorFileName = Application.StartupPath & "\resources\D50Circle.dxf"
        ImportDXF()
    End Sub

    Private Sub PowerLineToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PowerLineToolStripMenuItem.Click
        VectorFileName = Application.StartupPath & "\resources\DXFPowerLine.dxf"
        ImportDXF()
    End Sub

    Private Sub SerpentinePatternToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SerpentinePatternToolStripMenuItem.Click
        VectorFileName = Application.StartupPath & "\resources\Serpentine.dxf"
        ImportDXF()
    End Sub

    ''' <summary>
    ''' Rotates every segment using new x = old y and new y = maxx − old x, then swaps the X and Y
    ''' bounds. For example, with maxx = 100 the point (10,20) becomes (20,90). Fields after the
    ''' fourth are kept because only indexes 0 to 3 are replaced before the join.
    ''' </summary>
    Private Sub DXFRotateCW()
        If DXFPoints Is Nothing Then
            Exit Sub
        End If

        For i = 0 To DXFPoints.Count - 1
            Dim parts As String = DXFPoints(i)
            Dim delimStr As String = ","
            Dim delimiter As Char() = delimStr.ToCharArray
            Dim split() As String = parts.Split(delimiter)
            Dim X1 As Single = split(0)
            Dim Y1 As Single = split(1)
            Dim X2 As Single = split(2)
            Dim Y2 As Single = split(3)

            split(0) = Y1
            split(1) = maxx - X1
            split(2) = Y2
            split(3) = maxx - X2
            DXFPoints(i) = String.Join(",", split)

        Next

        ' Bounds are copied first so the X/Y swap does not read values that have already been
        ' overwritten.
        Dim tempmax As Single = maxx
        Dim tempmay As Single = maxy
        Dim tempmix As Single = minx
        Dim tempmiy As Single = miny
        maxx = tempmay
        maxy = tempmax
        minx = tempmiy
        miny = tempmix

        drawDXF()
        DXF2GCode()
    End Sub

    ''' <summary>
    ''' Rotates using new x = maxy − old y and new y = old x, then swaps the bounds the same way.
    ''' For example, with maxy = 50 the point (10,20) becomes (30,10).
    ''' </summary>
    Private Sub DXFRotateCCW()
        If DXFPoints Is Nothing Then
            Exit Sub
        End If

        For i = 0 To DXFPoints.Count - 1
            Dim parts As String = DXFPoints(i)
            Dim delimStr As String = ","
            Dim delimiter As Char() = delimStr.ToCharArray
            Dim split() As String = parts.Split(delimiter)
            Dim X1 As Single = split(0)
            Dim Y1 As Single = split(1)
            Dim X2 As Single = split(2)
            Dim Y2 As Single = split(3)

            split(0) = maxy - Y1
            split(1) = X1
            split(2) = maxy - Y2
            split(3) = X2

            DXFPoints(i) = String.Join(",", split)
        Next

        Dim tempmax As Single = maxx
        Dim tempmay As Single = maxy
        Dim tempmix As Single = minx
        Dim tempmiy As Single = miny
        maxx = tempmay
        maxy = tempmax
        minx = tempmiy
        miny = tempmix

        drawDXF()
        DXF2GCode()
    End Sub

    ''' <summary>
    ''' Mirrors each Y about maxy (y' = maxy − y) and leaves X alone. For example, with maxy = 50, y
    ''' = 20 becomes 30. The bounds are not changed here.
    ''' </summary>
    Private Sub DXFFlipH()
        If DXFPoints Is Nothing Then
            Exit Sub
        End If

        For i = 0 To DXFPoints.Count - 1
            Dim parts As String = DXFPoints(i)
            Dim delimStr As String = ","
            Dim delimiter As Char() = delimStr.ToCharArray
            Dim split() As String = parts.Split(delimiter)
            Dim X1 As Single = split(0)
            Dim Y1 As Single = split(1)
            Dim X2 As Single = split(2)
            Dim Y2 As Single = split(3)

            split(0) = X1
            split(1) = maxy - Y1
            split(2) = X2
            split(3) = maxy - Y2

            DXFPoints(i) = String.Join(",", split)
        Next

        drawDXF()
        DXF2GCode()
    End Sub

    ''' <summary>
    ''' Mirrors each X about maxx (x' = maxx − x) and leaves Y alone. For example, with maxx = 100,
    ''' x = 30 becomes 70.
    ''' </summary>
    Private Sub DXFFlipV()
        If DXFPoints Is Nothing Then
            Exit Sub
        End If

        For i = 0 To DXFPoints.Count - 1
            Dim parts As String = DXFPoints(i)
            Dim delimStr As String = ","
            Dim delimiter As Char() = delimStr.ToCharArray
            Dim split() As String = parts.Split(delimiter)
            Dim X1 As Single = split(0)
            Dim Y1 As Single = split(1)
            Dim X2 As Single = split(2)
            Dim Y2 As Single = split(3)

            split(0) = maxx - X1
            split(1) = Y1
            split(2) = maxx - X2
            split(3) = Y2

            DXFPoints(i) = String.Join(",", split)
        Next
        drawDXF()
        DXF2GCode()
    End Sub

    ''' <summary>
    ''' Moves every segment so the minimum corner lands on 0,0, then shifts the bounds to match. For
    ''' example, with minx,miny = 5,8 the point (15,10) becomes (10,2), and a max of (105,58)
    ''' becomes (100,50). It does not redraw, so callers must call drawDXF and DXF2GCode themselves.
    ''' </summary>
    Private Sub DXFRelocateOrigin()
        If DXFPoints Is Nothing Then
            Exit Sub
        End If

        For i = 0 To DXFPoints.Count - 1
            Dim parts As String = DXFPoints(i)
            Dim delimStr As String = ","
            Dim delimiter As Char() = delimStr.ToCharArray
            Dim split() As String = parts.Split(delimiter)
            Dim X1 As Single = split(0)
            Dim Y1 As Single = split(1)
            Dim X2 As Single = split(2)
            Dim Y2 As Single = split(3)

            X1 = (X1 - minx)
            Y1 = (Y1 - miny)
            X2 = (X2 - minx)
            Y2 = (Y2 - miny)
            split(0) = X1
            split(1) = Y1
            split(2) = X2
            split(3) = Y2

            DXFPoints(i) = String.Join(",", split)
        Next
        maxx = maxx - minx
        maxy = maxy - miny
        minx = 0
        miny = 0

    End Sub

    ''' <summary>
    ''' Acts only on a right-button press, and redraws and regenerates after the move.
    ''' </summary>
    Private Sub RelocateOriginToolStripMenuItem_MouseDown(sender As Object, e As MouseEventArgs) Handles RelocateOriginToolStripMenuItem.MouseDown
        'moves DXF 0 0 Point to top left of image 
        If e.Button = MouseButtons.Right Then
            DXFRelocateOrigin()
            drawDXF()
            DXF2GCode()
        End If
    End Sub

    ''' <summary>
    ''' Acts only on a right-button press, calling OptimizeDXF and then DXF2GCode.
    ''' </summary>
    Private Sub DXFOptimizerToolStripMenuItem_MouseDown(sender As Object, e As MouseEventArgs) Handles DXFOptimizerToolStripMenuItem.MouseDown
        If e.Button = MouseButtons.Right Then
            OptimizeDXF()
            DXF2GCode()
        End If
    End Sub

    'DXF offset

    Private Function PointDistance(Point1 As PointF, Point2 As PointF) As Single
        ' Straight-line length. For example, (0,0) to (3,4) gives 5.
        Return Sqrt((Point2.X - Point1.X) ^ 2 + (Point2.Y - Point1.Y) ^ 2)
    End Function

    ''' <summary>
    ''' Returns the direction of travel from StartPoint to EndPoint in degrees (0–360),
    ''' counterclockwise, with Y growing downward so that screen-up is 90. Slope only feeds Atan.
    ''' Examples: (0,0)→(10,0) gives 0, (0,0)→(0,10) gives 270, (0,0)→(10,−10) gives 45,
    ''' (0,0)→(−10,10) gives 225, and (0,0)→(10,10) gives 315.
    ''' </summary>
    Private Function GetSlope(StartPoint As PointF, EndPoint As PointF) As Single
        'returns the offset angle perpendicular to the angle of two points with origin 0 being top left
        Dim Slope As Single = 0
        Dim SlopeDegrees As Single = 0
        ' Vertical moves are handled before the division so X2 − X1 is never zero. Identical
        ' points fall here too and return 90, because EndPoint.Y is not greater than StartPoint.Y.
        If StartPoint.X = EndPoint.X Then
            Slope = 90
            If EndPoint.Y > StartPoint.Y Then
                SlopeDegrees = 270
            Else
                SlopeDegrees = 90
            End If
        ElseIf StartPoint.Y = EndPoint.Y Then
            Slope = 0
            If StartPoint.X > EndPoint.X Then
                SlopeDegrees = 180
            Else
                SlopeDegrees = 0
            End If
        Else
            Slope = Math.Abs((EndPoint.Y - StartPoint.Y) / (EndPoint.X - StartPoint.X))
            SlopeDegrees = RadiansToDegrees(Math.Atan(CDbl(Slope)))
            If EndPoint.Y < StartPoint.Y And EndPoint.X > StartPoint.X Then
                'Quadrant 1
                'no mod required
            ElseIf EndPoint.Y < StartPoint.Y And EndPoint.X < StartPoint.X Then
                'Quadrant 2
                SlopeDegrees = 180 - SlopeDegrees
            ElseIf EndPoint.Y > StartPoint.Y And EndPoint.X < StartPoint.X Then
                'Quadrant 3
                SlopeDegrees = 270 - (90 - SlopeDegrees)
            ElseIf EndPoint.Y > StartPoint.Y And EndPoint.X > StartPoint.X Then
                'Quadrant 4
                SlopeDegrees = 360 - SlopeDegrees
            End If
        End If
        Return SlopeDegrees
    End Function

    ''' <summary>
    ''' Both conversions return Single, so callers get single precision even though the maths runs
    ''' in Double.
    ''' </summary>
    Private Function RadiansToDegrees(Radians As Double) As Single
        Return CSng(Radians * (180 / Math.PI))
    End Function

    Private Function DegreesToRadians(Degrees As Double) As Single
        Return CSng(Degrees * (Math.PI / 180))
    End Function

    ''' <summary>
    ''' Moves CurrentPoint by OffSetAmount.X along Angle and by OffSetAmount.Y along the
    ''' perpendicular, using the convention of GetSlope.
    ''' </summary>
    Private Function OffsetPointsByAngle(CurrentPoint As PointF, OffSetAmount As PointF, Angle As Single) As PointF
        Dim WorkingOffsets As New PointF(0, 0)
        Dim InternalAngle As Single = 0
        Dim XOppAngle As Single = 0
        Dim YOppAngle As Single = 0
        Dim XOffset As Single = 0
        Dim YOffset As Single = 0
        Dim OppLength As Single = 0

        'first find the opposite angle which will be the angle inside the right angle triangle
        WorkingOffsets = CurrentPoint

        YOffset = 90
        If OffSetAmount.X <> 0 Then
            ' With I = −Angle mod 360, the X part adds (X·cos I, X·sin I), which is a step along
            ' the direction of travel. For example, Angle 90 with X = 5 gives I = 270, so the
            ' point moves by about (0, −5), which is screen-up. Adding 3600 before Mod keeps the
            ' operand positive for any Angle up to 3960.
            InternalAngle = ((360 - Angle) + 3600) Mod 360
            XOppAngle = ((90 - InternalAngle) + 3600) Mod 360
            OppLength = OffSetAmount.X
            YOffset = CSng(OppLength * Math.Sin(DegreesToRadians(XOppAngle)))
            XOffset = CSng(OppLength * Math.Sin(DegreesToRadians(InternalAngle)))
            WorkingOffsets = New PointF(WorkingOffsets.X + YOffset, WorkingOffsets.Y + XOffset)
        End If

        If OffSetAmount.Y <> 0 Then
            ' The Y part reduces to (Y·sin Angle, Y·cos Angle), which is the right-hand
            ' perpendicular of the travel direction when Y grows downward. For example, Angle 0
            ' with Y = 5 moves the point by (0,5), and Angle 90 moves it by (5,0).
            InternalAngle = ((360 - Angle + 90) + 3600) Mod 360
            YOppAngle = ((90 - InternalAngle) + 3600) Mod 360
            OppLength = OffSetAmount.Y
            XOffset = CSng(OppLength * Math.Sin(DegreesToRadians(YOppAngle)))
            YOffset = CSng(OppLength * Math.Sin(DegreesToRadians(InternalAngle)))
            WorkingOffsets = New PointF(WorkingOffsets.X + XOffset, WorkingOffsets.Y + YOffset)

        End If

        Return WorkingOffsets
    End Function

    Private Sub IgnoreBulgesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles IgnoreBulgesToolStripMenuItem.Click
        If IgnoreBulgesToolStripMenuItem.Checked = True Then
            My.Settings.dxfskipbulge = True
        Else
            My.Settings.dxfskipbulge = False
        End If
    End Sub

    Private Sub AntiAliasDisplayToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AntiAliasDisplayToolStripMenuItem.Click
        If AntiAliasDisplayToolStripMenuItem.Checked = True Then
            My.Settings.antialias = True
        Else
            My.Settings.antialias = False
        End If
    End Sub

    Private Sub KeepDisplayOnToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles KeepDisplayOnToolStripMenuItem.Click
        If KeepDisplayOnToolStripMenuItem.Checked = True Then
            ' With ES_CONTINUOUS, the state stays in force until the next SetThreadExecutionState
            ' call. Insomnia is disabled while the display is forced on so its handler cannot
            ' replace this state.
            SetThreadExecutionState(EXECUTION_STATE.ES_SYSTEM_REQUIRED Or EXECUTION_STATE.ES_DISPLAY_REQUIRED Or EXECUTION_STATE.ES_CONTINUOUS)
            My.Settings.displayforcedon = True
            InsomniaModeToolStripMenuItem.Enabled = False
        Else
            ' Turning the option off drops the display requirement but keeps the system-required
            ' flag and re-enables the Insomnia item.
            SetThreadExecutionState(EXECUTION_STATE.ES_SYSTEM_REQUIRED Or EXECUTION_STATE.ES_CONTINUOUS)
            My.Settings.displayforcedon = False
            InsomniaModeToolStripMenuItem.Enabled = True
        End If
    End Sub

    Private Sub InsomniaModeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InsomniaModeToolStripMenuItem.Click
        If InsomniaModeToolStripMenuItem.Checked = False Then
            ' ES_CONTINUOUS on its own clears earlier requirements. This option is not saved to
            ' My.Settings, unlike the others here.
            SetThreadExecutionState(EXECUTION_STATE.ES_CONTINUOUS)
        Else
            SetThreadExecutionState(EXECUTION_STATE.ES_SYSTEM_REQUIRED Or EXECUTION_STATE.ES_CONTINUOUS)
        End If
    End Sub

    Private Sub UseLayersToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UseLayersToolStripMenuItem.Click
        If UseLayersToolStripMenuItem.Checked = True Then
            My.Settings.dxfusecolors = True
        Else
            My.Settings.dxfusecolors = False
        End If
    End Sub

    Private Sub VerticalLinesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VerticalLinesToolStripMenuItem.Click

        ' The hatch directions are exclusive: checking vertical also unchecks cross and diagonal
        ' hatching and clears their settings. Unchecking it clears only hatchvert.
        If VerticalLinesToolStripMenuItem.Checked = True Then
            My.Settings.hatchvert = True
        Else
            My.Settings.hatchvert = False
        End If
        If VerticalLinesToolStripMenuItem.Checked = True Then
            CrossHatchToolStripMenuItem.Checked = False
            My.Settings.xhatch = False
        End If
        If VerticalLinesToolStripMenuItem.Checked = True Then
            DiagonalLinesToolStripMenuItem.Checked = False
            My.Settings.hatchdiag = False
        End If

        LinesGenerated = False
        ' UpdateImage runs only after LinesGenerated has been reset.
        UpdateImage()
    End Sub

    Private Sub NarrowSpacingToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NarrowSpacingToolStripMenuItem.Click
        ' Checking narrow unchecks wide and custom and clears their settings. Unchecking narrow
        ' clears only its own setting, which can leave all three spacings off.
        If NarrowSpacingToolStripMenuItem.Checked = True Then
            WideSpacingToolStripMenuItem.Checked = False
            CustomSpacingToolStripMenuItem.Checked = False

            My.Settings.hatchnarrow = True
            My.Settings.hatchwide = False
            My.Settings.hatchcustom = False
        Else
            My.Settings.hatchnarrow = False
        End If
        LinesGenerated = False
        UpdateImage()
    End Sub

End Class
