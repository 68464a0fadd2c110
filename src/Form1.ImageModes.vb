' Turns the loaded picture into the raster that is shown and engraved, and handles the toolbar and
' menu choices that shape that raster and the sketch-mode mouse editing. OriginalImage is a
' grayscale copy of LoadedImage resized to OutputW/OutputH divided by Resolution. AdjustedImage is
' derived from it by imgBalance and then the chosen mode (threshold or dither), and PBOriginal
' displays it. Mode handlers set their menu and toolbar checks, persist the choice in My.Settings
' and then call adjustimage. Most handlers clear LinesGenerated or ImageTraced so that later
' stages rebuild from the new picture rather than a stale one.
Imports System.IO
Imports System.IO.Ports
Imports System.Management
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports System.Drawing.Imaging

Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Returns a new xSize by ySize bitmap holding the whole input stretched to fit, so the aspect
    ''' ratio follows the requested size, not the source. For example, a 400x300 input asked for
    ''' 200x150 is halved on both axes.
    ''' </summary>
    Private Function imgResize(ByVal input As Bitmap, ByVal xSize As Integer, ByVal ySize As Integer) As Bitmap

        ' The pixel grid changes, so any scan lines made from the old image are invalid.
        LinesGenerated = False


        Dim result As Bitmap = New Bitmap(xSize, ySize)

        ToolStripStatusLabel.Text = "Resize output..."
        ' Refresh paints the status text before the synchronous draw below holds the UI thread.
        Me.Refresh()

        Using g As Graphics = Graphics.FromImage(result)
            Using wrapMode As ImageAttributes = New ImageAttributes()
                ' With the mirrored wrap mode, samples taken past the image edge reuse edge pixels
                ' instead of transparency, which keeps a faded fringe off the resized borders.
                wrapMode.SetWrapMode(Drawing.Drawing2D.WrapMode.TileFlipXY)
                g.DrawImage(input, New Rectangle(0, 0, xSize, ySize), 0, 0, input.Width, input.Height, GraphicsUnit.Pixel, wrapMode)
            End Using
        End Using

        ToolStripStatusLabel.Text = "Ready"
        Return result
    End Function


    ''' <summary>
    ''' Always starts again from OriginalImage, so repeated calls never stack brightness, contrast
    ''' or gamma changes. It applies imgBalance with bvalue, cvalue and gvalue, then the threshold
    ''' or dither step for the checked mode. It does nothing when no image is loaded or adjustments
    ''' are disabled, which leaves the current picture on screen.
    ''' </summary>
    Sub adjustimage()

        If AdjustedImage Is Nothing Or DisableImageAdjustmentsToolStripMenuItem.Checked Then Exit Sub


        ' Any traced result was built from the previous adjustment and would no longer match.
        ImageTraced = False

        If BW1bitToolStripMenuItem.Checked Then

            AdjustedImage = imgBalance(OriginalImage, bvalue, cvalue, gvalue)
            AdjustedImage = blackwhite(AdjustedImage)


        ElseIf DitheredToolStripMenuItem.Checked Then


            AdjustedImage = imgBalance(OriginalImage, bvalue, cvalue, gvalue)
            AdjustedImage = imgDither(AdjustedImage)

        Else

            ' Grayscale mode: balance only, with no further reduction of levels.
            AdjustedImage = imgBalance(OriginalImage, bvalue, cvalue, gvalue)

        End If


        PBOriginal.Image = AdjustedImage

    End Sub

    Private Sub ToolStripButton5_Click(sender As Object, e As EventArgs) Handles ToolStripButton5.Click

        greyscale()

    End Sub

    ''' <summary>
    ''' Makes grayscale the one checked mode in both the menu and the toolbar and stores setmode 1.
    ''' The setting is saved even when no image is loaded, so the choice carries over.
    ''' </summary>
    Private Sub greyscale()

        ' Mode changes are refused while TraceMode is on.
        If TraceMode Then Exit Sub

        ImageTraced = False
        LinesGenerated = False
        BW1bitToolStripMenuItem.Checked = False
        DitheredToolStripMenuItem.Checked = False
        GrayscaleToolStripMenuItem.Checked = True
        ToolStripButton3.Checked = False
        ToolStripButton4.Checked = False
        ToolStripButton5.Checked = True
        My.Settings.setmode = 1
        If AdjustedImage Is Nothing Then Exit Sub

        ' Shows the unadjusted source first. adjustimage then replaces it, and because neither BW
        ' nor Dithered is checked it takes the balance-only branch.
        PBOriginal.Image = OriginalImage
        adjustimage()

        Return

    End Sub


    Private Sub GrayscaleToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GrayscaleToolStripMenuItem.Click

        greyscale()

    End Sub

    ' i.e convert to black and white 1 bit mode if needed
    Private Function blackwhite(ByVal original As Bitmap) As Bitmap


        LinesGenerated = False

        ToolStripStatusLabel.Text = "Converting..."
        Me.Refresh()

        Dim result As Bitmap = New Bitmap(original.Width, original.Height)  ' create new
        Using g As Graphics = Graphics.FromImage(result)
            Using attributes As New ImageAttributes

                ' The new bitmap starts fully transparent. Clearing it to black makes transparent
                ' source areas come out black; otherwise they stay transparent in the result.
                If Not TransparencyToWhiteToolStripMenuItem.Checked Then g.Clear(Color.Black)

                attributes.SetThreshold(Threshold)
                g.DrawImage(original, New Rectangle(0, 0, original.Width, original.Height), 0, 0, original.Width, original.Height, GraphicsUnit.Pixel, attributes)
            End Using
        End Using

        ToolStripStatusLabel.Text = "Ready"
        Return result
    End Function


    ''' <summary>
    ''' Selects 1-bit mode from the toolbar and stores setmode 0, then rebuilds the image through
    ''' adjustimage.
    ''' </summary>
    Private Sub ToolStripButton3_Click(sender As Object, e As EventArgs) Handles ToolStripButton3.Click

        If TraceMode Then Exit Sub

        ImageTraced = False

        BW1bitToolStripMenuItem.Checked = True
        DitheredToolStripMenuItem.Checked = False
        GrayscaleToolStripMenuItem.Checked = False
        ToolStripButton3.Checked = True
        ToolStripButton4.Checked = False
        ToolStripButton5.Checked = False
        My.Settings.setmode = 0
        If AdjustedImage Is Nothing Then Exit Sub

        adjustimage()

        ' When adjustments are disabled, adjustimage returns early, so this call is what
        ' thresholds the picture being displayed.
        AdjustedImage = blackwhite(AdjustedImage)

        PBOriginal.Image = AdjustedImage


    End Sub


    ''' <summary>
    ''' Menu counterpart of ToolStripButton3_Click with the same checks and setting. It has no
    ''' TraceMode test and does not clear ImageTraced itself; adjustimage clears it when it runs.
    ''' </summary>
    Private Sub BW1bitToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BW1bitToolStripMenuItem.Click

        BW1bitToolStripMenuItem.Checked = True
        DitheredToolStripMenuItem.Checked = False
        GrayscaleToolStripMenuItem.Checked = False
        ToolStripButton3.Checked = True
        ToolStripButton4.Checked = False
        ToolStripButton5.Checked = False
        My.Settings.setmode = 0
        If AdjustedImage Is Nothing Then Exit Sub

        adjustimage()

        AdjustedImage = blackwhite(AdjustedImage)

        PBOriginal.Image = AdjustedImage

    End Sub

    ''' <summary>
    ''' The four scan-direction handlers keep the menu items and toolbar buttons in step. setzscan
    ''' is stored as True only for diagonal engraving. The check is set just before the If, so each
    ''' handler always takes the same branch. LinesGenerated is cleared because the scan pattern
    ''' changes the output lines.
    ''' </summary>
    Private Sub HorizontalScanningToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HorizontalScanningToolStripMenuItem.Click
        LinesGenerated = False

        ToolStripButton6.Checked = True
        ToolStripButton7.Checked = False
        DiagonalEngravingToolStripMenuItem.Checked = False
        HorizontalScanningToolStripMenuItem.Checked = True
        If DiagonalEngravingToolStripMenuItem.Checked Then
            My.Settings.setzscan = True
        Else
            My.Settings.setzscan = False
        End If
    End Sub

    Private Sub DiagonalEngravingToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DiagonalEngravingToolStripMenuItem.Click
        LinesGenerated = False

        ToolStripButton6.Checked = False
        ToolStripButton7.Checked = True
        DiagonalEngravingToolStripMenuItem.Checked = True
        HorizontalScanningToolStripMenuItem.Checked = False
        If DiagonalEngravingToolStripMenuItem.Checked Then
            My.Settings.setzscan = True
        Else
            My.Settings.setzscan = False
        End If
    End Sub

    Private Sub ToolStripButton6_Click(sender As Object, e As EventArgs) Handles ToolStripButton6.Click
        LinesGenerated = False

        ToolStripButton6.Checked = True
        ToolStripButton7.Checked = False
        DiagonalEngravingToolStripMenuItem.Checked = False
        HorizontalScanningToolStripMenuItem.Checked = True
        If DiagonalEngravingToolStripMenuItem.Checked Then
            My.Settings.setzscan = True
        Else
            My.Settings.setzscan = False
        End If
    End Sub

    Private Sub ToolStripButton7_Click(sender As Object, e As EventArgs) Handles ToolStripButton7.Click
        LinesGenerated = False

        ToolStripButton6.Checked = False
        ToolStripButton7.Checked = True
        DiagonalEngravingToolStripMenuItem.Checked = True
        HorizontalScanningToolStripMenuItem.Checked = False
        If DiagonalEngravingToolStripMenuItem.Checked Then
            My.Settings.setzscan = True
        Else
            My.Settings.setzscan = False
        End If
    End Sub

    ''' <summary>
    ''' Only acts in sketch mode with the sketch toolbar visible. Mouse pixels are divided by gMagX
    ''' and gMagY to give sketch units. For example, at magnification 2 a 10-pixel move is 5 units.
    ''' </summary>
    Private Sub PBOriginal_MouseMove(sender As Object, e As MouseEventArgs) Handles PBOriginal.MouseMove

        Dim fX As Double = e.X / gMagX
        Dim fY As Double = e.Y / gMagY

        If SketchMode = False Or ToolStrip2.Visible = False Then Exit Sub
        Panel1.Focus()
        Me.Focus()

        Dim SplitString As String()

        ' Drag of a selected shape. gMovePos is updated after each step, so every delta is
        ' measured from the previous mouse event. Shape definitions are fields joined with "/,",
        ' and field 0 is the type letter.
        If SketchMode AndAlso gShapeSelected > 0 AndAlso Not gMovePos.IsEmpty Then
            SplitString = Split(gShapeDef(gShapeSelected), "/,")
            ' A right drag changes fields 3 and 4, which hold width and height for R and E and the
            ' end point for L. Text shapes are left out of this branch.
            If e.Button = Windows.Forms.MouseButtons.Right AndAlso SplitString(0) <> "T" Then
                SplitString(3) = CStr(Val(SplitString(3)) + (e.X - gMovePos.X) / gMagX)
                SplitString(4) = CStr(Val(SplitString(4)) + (e.Y - gMovePos.Y) / gMagY)
            ElseIf SplitString(0) = "A" Then
                If e.X = gMovePos.X AndAlso e.Y = gMovePos.Y Then Exit Sub
                Dim parentDef As String() = Split(gShapeDef(CInt(SplitString(1))), "/,")
                parentDef(1) = CStr(Val(parentDef(1)) + (e.X - gMovePos.X) / gMagX)
                parentDef(2) = CStr(Val(parentDef(2)) + (e.Y - gMovePos.Y) / gMagY)
                gShapeDef(CInt(SplitString(1))) = Join(parentDef, "/,")
                ' Clearing the generated flag makes gRedraw rebuild this shape's outline from the
                ' moved parent; it is then marked built again.
                atPolyGenerated(gShapeSelected) = False
                gRedraw()
                atPolyGenerated(gShapeSelected) = True
                gMovePos = e.Location
                Exit Sub
            Else
                ' A left drag moves the origin held in fields 1 and 2.
                SplitString(1) = CStr(Val(SplitString(1)) + (e.X - gMovePos.X) / gMagX)
                SplitString(2) = CStr(Val(SplitString(2)) + (e.Y - gMovePos.Y) / gMagY)
            End If
            ' The edited definition reaches ChangeShapeDef through gTemp.
            gTemp = Join(SplitString, "/,")
            ChangeShapeDef()
            gMovePos = e.Location
        End If

        ' -999 stays only if no drawing tool below works out an end point.
        Dim X2 As Integer = -999
        Dim Y2 As Integer = -999

        ' Entry 0 of gShapeDef holds the live preview of the shape being drawn. For text the
        ' fields are position, text, font, size, alignment and style, and y is raised by the font
        ' size.
        If ToolStripButton18.Checked Then
            gShapeDef(0) = "T" & "/," & fX & "/," & (fY - Val(FontSize.Text)) & "/," & gText & "/," & FontCB.Text & "/," & Val(FontSize.Text) & "/," & gTextAlign & "/," & FontStyle.SelectedIndex
        ElseIf ToolStripButton21.Checked Then
            ' With ToolStripButton28 checked, the box is forced square along the larger signed
            ' delta. For example, pt1 at (10,10) and the cursor at (30,20) gives 20 > 10, so the
            ' end is (30,30).
            If ToolStripButton28.Checked AndAlso pt1set = True Then
                If fX - pt1.X > fY - pt1.Y Then
                    X2 = CInt(fX)
                    Y2 = CInt(pt1.Y + (fX - pt1.X))
                Else
                    X2 = CInt(pt1.X + (fY - pt1.Y))
                    Y2 = CInt(fY)
                End If
            Else
                X2 = CInt(fX) : Y2 = CInt(fY)
            End If
            If pt1set = True Then
                gShapeDef(0) = "R" & "/," & pt1.X & "/," & pt1.Y & "/," & (X2 - pt1.X) & "/," & (Y2 - pt1.Y) & "/,1/,0/,0"
            Else
                ' The X definition, eight fields of zeros, is the empty preview used until a first
                ' point exists.
                gShapeDef(0) = "X/,0/,0/,0/,0/,0/,0/,0"
            End If
        ElseIf ToolStripButton22.Checked Then
            If ToolStripButton28.Checked AndAlso pt1set = True Then
                If fX - pt1.X > fY - pt1.Y Then
                    X2 = CInt(fX)
                    Y2 = CInt(pt1.Y + (fX - pt1.X))
                Else
                    X2 = CInt(pt1.X + (fY - pt1.Y))
                    Y2 = CInt(fY)
                End If
            Else
                X2 = CInt(fX) : Y2 = CInt(fY)
            End If
            If pt1set = True Then
                gShapeDef(0) = "E" & "/," & pt1.X & "/," & pt1.Y & "/," & (X2 - pt1.X) & "/," & (Y2 - pt1.Y) & "/,1/,0/,0"
            Else
                gShapeDef(0) = "X/,0/,0/,0/,0/,0/,0/,0"
            End If
        ElseIf ToolStripButton19.Checked Then 'Line
            If pt1set Then
                If ToolStripButton28.Checked Then
                    If Math.Abs(fX - pt1.X) > Math.Abs(fY - pt1.Y) Then
                        X2 = CInt(fX) : Y2 = pt1.Y
                    Else
                        X2 = pt1.X : Y2 = CInt(fY)
                    End If
                Else
                    X2 = CInt(fX) : Y2 = CInt(fY)
                End If
                gShapeDef(0) = "L" & "/," & pt1.X & "/," & pt1.Y & "/," & X2 & "/," & Y2 & "/,1/,0/,0"
            Else
                gShapeDef(0) = "X/,0/,0/,0/,0/,0/,0/,0"
            End If
        ElseIf ToolStripButton20.Checked Then
            If pt1set Then
                If ToolStripButton28.Checked Then
                    If Math.Abs(fX - pt1.X) > Math.Abs(fY - pt1.Y) Then
                        X2 = CInt(fX) : Y2 = pt1.Y
                    Else
                        X2 = pt1.X : Y2 = CInt(fY)
                    End If
                Else
                    X2 = CInt(fX) : Y2 = CInt(fY)
                End If
                gShapeDef(0) = "L" & "/," & pt1.X & "/," & pt1.Y & "/," & X2 & "/," & Y2 & "/,1/,0/,0"
            Else
                gShapeDef(0) = "X/,0/,0/,0/,0/,0/,0/,0"
            End If
        ElseIf gShapeDef.Count > 0 Then
            gShapeDef(0) = "X/,0/,0/,0/,0/,0/,0/,0"
        End If

        ' The status bar shows y measured from the bottom of the sketch (height/gMagY minus y).
        ' The two flipped terms in ActH cancel to the plain height difference. Lines report their
        ' length, for example sides 3 and 4 give 5, and boxes report width and height.
        If pt1set Then
            Dim ActW As Single = Math.Abs(X2 - pt1.X)
            Dim ActH As Single = CSng(Math.Abs(((SketchImage.Height / gMagY) - Y2) - ((SketchImage.Height / gMagY) - pt1.Y)))
            Dim ActD As Single = CSng(Math.Sqrt((ActW ^ 2) + (ActH ^ 2)))
            If ToolStripButton19.Checked Or ToolStripButton20.Checked Then
                ToolStripStatusLabel.Text = "X: " + fX.ToString("0.00") + " Y: " + ((SketchImage.Height / gMagY) - fY).ToString("0.00") + "   (" + ActD.ToString("0.00") + ")"
            Else
                ToolStripStatusLabel.Text = "X: " + fX.ToString("0.00") + " Y: " + ((SketchImage.Height / gMagY) - fY).ToString("0.00") + "   (" + ActW.ToString("0.00") + "," + ActH.ToString("0.00") + ")"
            End If
        Else
            ToolStripStatusLabel.Text = "X: " + fX.ToString("0.00") + " Y: " + ((SketchImage.Height / gMagY) - fY).ToString("0.00")
        End If

        gRedraw()

    End Sub

    ''' <summary>
    ''' With no raster loaded, a mouse-up ends a sketch drag. It applies the last delta the same way
    ''' MouseMove does and clears gMovePos, so later moves stop dragging.
    ''' </summary>
    Private Sub PBOriginal_MouseUp(sender As Object, e As MouseEventArgs) Handles PBOriginal.MouseUp

        If AdjustedImage Is Nothing Then

            If SketchMode AndAlso gShapeSelected > 0 AndAlso Not gMovePos.IsEmpty AndAlso ToolStrip2.Visible Then


                Dim SplitString As String() = Split(gShapeDef(gShapeSelected), "/,", , CompareMethod.Binary)
                If SplitString(0) <> "A" Then
                    SplitString(1) = CStr(Val(SplitString(1)) + (e.X - gMovePos.X) / gMagX)
                    SplitString(2) = CStr(Val(SplitString(2)) + (e.Y - gMovePos.Y) / gMagY)
                    gTemp = Join(SplitString, "/,")
                    ChangeShapeDef()
                    gMovePos = Nothing
                Else
                    Dim parentDef As String() = Split(gShapeDef(CInt(SplitString(1))), "/,", , CompareMethod.Binary)
                    parentDef(1) = CStr(Val(parentDef(1)) + (e.X - gMovePos.X) / gMagX)
                    parentDef(2) = CStr(Val(parentDef(2)) + (e.Y - gMovePos.Y) / gMagY)
                    gShapeDef(CInt(SplitString(1))) = Join(parentDef, "/,")

                    ' Moving the parent of a polygon segment rebuilds every sketch polygon under
                    ' SketchLoading. All outlines from 0 to gObjects are then marked built, and
                    ' the selection saved before the rebuild is restored.
                    If Not atPolyParent.Length = 0 Then
                        ' a segment of a parent polygon, need to rebuild parent
                        Dim SelectedItem As Integer = gShapeSelected
                        SketchLoading = True
                        ResetSketchPoly()
                        For k As Integer = 0 To gObjects
                            atPolyGenerated(k) = True
                        Next
                        gShapeSelected = SelectedItem 'Select the parent again
                    End If
                    gRedraw()
                    gMovePos = Nothing
                End If
            Else
                gMovePos = Nothing
                Exit Sub
            End If
            Exit Sub
        End If

        ' Raster case: outside TraceMode the traced result is preferred once it exists. The labels
        ' then show the size as, for example, "100.0mm X 50.0mm".
        If Not TraceMode AndAlso ImageTraced Then
            PBOriginal.Image = TracedImage
        Else
            PBOriginal.Image = AdjustedImage
        End If

        OutputLabel.Text = OutputW.ToString("0.0") + "mm X " + OutputH.ToString("0.0") + "mm"
        ImageLabel.Text = OriginalImage.Width & "px X " & OriginalImage.Height & "px  (" & Path.GetFileNameWithoutExtension(OpenFileDialog1.FileName) & ")"

    End Sub

    Private Sub FeedRateToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FeedRateToolStripMenuItem.Click
        enterfeedrate()
    End Sub

    ''' <summary>
    ''' Sets Form2's caption and shows it modally. After it closes, the feed-rate fields are
    ''' persisted and FLabel shows the first and third rates.
    ''' </summary>
    Private Sub enterfeedrate()

        If TraceMode Then Exit Sub

        LinesGenerated = False
        Form2.Text = "Feed Rates"
        Form2.ShowDialog(Me)
        FLabel.Text = FeedRate.ToString + vbCrLf + FeedRate3.ToString
        My.Settings.setfeed = FeedRate
        My.Settings.setfeed2 = FeedRate2
        My.Settings.setfeed3 = FeedRate3
        FLabel.Text = FeedRate.ToString + vbCrLf + FeedRate3.ToString

    End Sub

    ''' <summary>
    ''' CInt rounds decimal input, so "12.6" becomes 13. Cancel returns an empty string, which
    ''' throws; the exception is swallowed, leaving FeedRate2 and LinesGenerated as they were before
    ''' the value is saved.
    ''' </summary>
    Private Sub enterfeedrate2()

        If TraceMode Then Exit Sub
        Try
            FeedRate2 = CInt(InputBox("Enter Rapid Feed Rate (mm/minute):" + vbCrLf + vbCrLf + "Enter a speed to move when the laser is OFF," + vbCrLf + "this is only applicable in cutting mode.", "Rapid Feed Rate", CStr(FeedRate2)))
            LinesGenerated = False
        Catch ex As Exception

        End Try

        My.Settings.setfeed2 = FeedRate2

    End Sub

    Private Sub ToolStripButton11_Click(sender As Object, e As EventArgs) Handles ToolStripButton11.Click
        enterfeedrate()
    End Sub

    ''' <summary>
    ''' The laser power dialog. PLabel afterwards shows the minimum over the maximum.
    ''' </summary>
    Private Sub ToolStripButton8_Click(sender As Object, e As EventArgs) Handles ToolStripButton8.Click
        If TraceMode Then Exit Sub
        LinesGenerated = False
        Form2.Text = "Laser Power"
        Form2.ShowDialog(Me)
        PLabel.Text = LaserMin.ToString + vbCrLf + LaserMax.ToString
    End Sub

    ''' <summary>
    ''' Resolution is millimetres per scan line. Commas are turned into points before CDbl, so "0,2"
    ''' reads as 0.2. Input that cannot be parsed throws before the assignment and is ignored.
    ''' Cancel exits early.
    ''' </summary>
    Private Sub enterres()
        If TraceMode Then Exit Sub
        adjustimage()
        LinesGenerated = False
        Dim old As Object = Resolution
        Try
            Dim s As String = ""
            s = InputBox("Enter Resolution 0.05 to 2 (mm):" + vbCrLf + vbCrLf + "e.g. 0.1 would produce 10 scan lines per mm" + vbCrLf + "       and 0.2 would produce 5 scan lines per mm", "Scan Resolution", CStr(Resolution))

            If s = "" Then Exit Sub
            Resolution = CDbl(Replace(s, ",", "."))

            ' The value is clamped only when it differs from the old one, and the comparison
            ' happens before clamping. For example, entering 5 stores 2 and then resamples the
            ' image through imagesized.
            If Resolution <> old Then
                If Resolution < 0.05 Then Resolution = 0.05
                If Resolution > 2 Then Resolution = 2
                My.Settings.setres = Resolution
                Call imagesized()
                OLabel.Text = Resolution.ToString
            End If


        Catch ex As Exception

        End Try


    End Sub

    Private Sub ResolutionToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ResolutionToolStripMenuItem.Click
        enterres()
    End Sub

    Private Sub ToolStripButton13_Click(sender As Object, e As EventArgs) Handles ToolStripButton13.Click
        enterres()
    End Sub

    Private Sub LaserPowerminToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LaserPowerminToolStripMenuItem.Click

        If TraceMode Then Exit Sub
        LinesGenerated = False
        Form2.Text = "Laser Power"
        Form2.ShowDialog(Me)
        PLabel.Text = LaserMin.ToString + vbCrLf + LaserMax.ToString

    End Sub

    ''' <summary>
    ''' From the toolbar, the output size dialog also opens with no raster loaded when VectorMode is
    ''' on; the menu item below requires an image. Dithering is reapplied afterwards.
    ''' </summary>
    Private Sub ToolStripButton12_Click(sender As Object, e As EventArgs) Handles ToolStripButton12.Click

        If TraceMode Then Exit Sub

        adjustimage()

        If AdjustedImage Is Nothing AndAlso Not VectorMode Then
            ToolStripStatusLabel.Text = "Ready"
            Exit Sub
        End If

        Form2.Text = "Output Size"
        Form2.ShowDialog(Me)
        If DitheredToolStripMenuItem.Checked Then dither()

    End Sub

    Private Sub OutputSizeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OutputSizeToolStripMenuItem.Click
        If TraceMode Then Exit Sub

        adjustimage()

        If AdjustedImage Is Nothing Then
            ToolStripStatusLabel.Text = "Ready"
            Exit Sub
        End If

        Form2.Text = "Output Size"
        Form2.ShowDialog(Me)
        If DitheredToolStripMenuItem.Checked Then dither()

    End Sub


    ''' <summary>
    ''' Pixel counts come from size over resolution. For example, 100 mm by 50 mm at 0.1 gives 1000
    ''' by 500. Both must exceed 1, otherwise the images are left alone.
    ''' </summary>
    Public Sub imagesized()

        If AdjustedImage Is Nothing Then
            ToolStripStatusLabel.Text = "Ready"
            Exit Sub
        End If

        Dim nx As Integer
        Dim ny As Integer

        nx = CInt(OutputW / Resolution)
        ny = CInt(OutputH / Resolution)


        If nx > 1 And ny > 1 Then
            ' The image is rebuilt from LoadedImage each time, so repeated resizing never
            ' resamples an already resampled picture, and inversion is reapplied afterwards.
            OriginalImage = imgGrayscale(LoadedImage)
            OriginalImage = imgResize(OriginalImage, nx, ny)
            If iInverted Then invertnow()
            ' adjustimage leaves the picture as it is while adjustments are disabled, so the resized
            ' one is taken unadjusted.
            If DisableImageAdjustmentsToolStripMenuItem.Checked Then AdjustedImage = New Bitmap(OriginalImage)
            adjustimage()
            If BW1bitToolStripMenuItem.Checked Then
                AdjustedImage = blackwhite(AdjustedImage)
            Else
                If DitheredToolStripMenuItem.Checked Then
                    AdjustedImage = imgDither(AdjustedImage)
                Else
                    ' No mode reduced the image, so grayscale is forced as the checked mode.
                    GrayscaleToolStripMenuItem.Checked = True
                    BW1bitToolStripMenuItem.Checked = False
                    DitheredToolStripMenuItem.Checked = False
                    ToolStripButton3.Checked = False
                    ToolStripButton4.Checked = False
                    ToolStripButton5.Checked = True
                End If
            End If
            OutputLabel.Text = OutputW.ToString("0.0") + "mm X " + OutputH.ToString("0.0") + "mm"
            ImageLabel.Text = OriginalImage.Width & "px X " & OriginalImage.Height & "px  (" & Path.GetFileNameWithoutExtension(OpenFileDialog1.FileName) & ")"
            PBOriginal.Image = AdjustedImage
        End If

        ' Runs even when the size was rejected, so lines are regenerated and the view is refreshed
        ' in every case.
        LinesGenerated = False
        UpdateImage()

    End Sub

    Private Sub AboutToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AboutToolStripMenuItem.Click
        Form2.Text = "About"
        Form2.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Toggles the check, and setskip mirrors it. Skipping blank lines changes the output, so the
    ''' lines are marked stale.
    ''' </summary>
    Private Sub SkipBlankLinesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SkipBlankLinesToolStripMenuItem.Click
        SkipBlankLinesToolStripMenuItem.Checked = Not SkipBlankLinesToolStripMenuItem.Checked
        If SkipBlankLinesToolStripMenuItem.Checked Then
            My.Settings.setskip = True
        Else
            My.Settings.setskip = False
        End If
        LinesGenerated = False
    End Sub

    ''' <summary>
    ''' Both the menu item and the toolbar button open the threshold setting through setthres.
    ''' </summary>
    Private Sub ThresholdBWToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ThresholdBWToolStripMenuItem.Click
        setthres()
    End Sub

    Private Sub ToolStripButton14_Click(sender As Object, e As EventArgs) Handles ToolStripButton14.Click
        setthres()
    End Sub

End Class
