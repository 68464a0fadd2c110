Imports System.Drawing.Drawing2D
Imports System.Drawing.Text

Partial Public Class Form1

    ' Glyph outlines of the arc text being laid out; DrawTextOnSegment adds each character to it and
    ' gRedraw keeps it in gPath for the arc entry, so the G-code cuts what the canvas shows.
    Private atPath As GraphicsPath
    ' What each cached arc text path was built from, index-aligned with gPath.
    Private gPathKey As New List(Of String)
    ' The drawing text of a template (DXF or PLT), written after the records by Save Sketch.
    Private templatelines As List(Of String)

    ''' <summary>
    ''' Enters sketch mode. A new sketch takes its size from Form5 and starts empty; a sketch being
    ''' loaded (sloading) keeps the size and shapes its loader sets.
    ''' </summary>
    Sub PrepareSketch()
        If Not sloading Then
            sketchW = Form5.SXSize.Value
            sketchH = Form5.SYSize.Value
            ResetSketch()
        End If
        gShapeSelected = -1
        pt1set = False
        SketchMode = True
        VectorMode = False
        TraceMode = False
        ImageTraced = False
        AdjustedImage = Nothing
        LinesGenerated = False
        ToolStrip1.Visible = False
        ToolStrip2.Visible = True
        MenuStrip1.Enabled = False
        ' Both font lists hold the same families in the same order: the arc text editor selects
        ' FontCB2 by FontCB's index.
        If FontCB.Items.Count = 0 Then
            For Each ff As FontFamily In New InstalledFontCollection().Families
                FontCB.Items.Add(ff.Name)
                FontCB2.Items.Add(ff.Name)
            Next
            FontCB.SelectedIndex = Math.Max(0, FontCB.FindStringExact(FontFamily.GenericSansSerif.Name))
            FontCB2.SelectedIndex = FontCB.SelectedIndex
            ' The Text preview reads its size from FontSize.Text, so both size lists start at 10.
            FontSize.SelectedIndex = 9
            FontSize2.SelectedIndex = 9
            FontStyle.SelectedIndex = 0
            FontStyle2.SelectedIndex = 0
        End If
        SketchTool_Click(ToolStripButton17, EventArgs.Empty)
        PBOriginal.SizeMode = PictureBoxSizeMode.Normal
        If matchdxf2sketch Then
            PBOriginal.BackgroundImageLayout = ImageLayout.Zoom
            If IO.File.Exists(OpenFileDialog1.FileName) Then
                Dim arrLines() As String = IO.File.ReadAllLines(OpenFileDialog1.FileName)
                templatelines = New List(Of String)
                For k As Integer = dxfstartline To arrLines.Length - 1
                    templatelines.Add(arrLines(k))
                Next
            End If
        ElseIf SketchPlus AndAlso LoadedImage IsNot Nothing Then
            PBOriginal.BackgroundImage = LoadedImage
            PBOriginal.BackgroundImageLayout = ImageLayout.Stretch
        Else
            PBOriginal.BackgroundImage = Nothing
        End If
        sloading = False
        gRedraw()
    End Sub

    ' Empties the sketch: slot 0 only, with no preview.
    Private Sub ResetSketch()
        gShapeDef.Clear()
        gShapeDef.Add("X/,0/,0/,0/,0/,0/,0/,0")
        gPath.Clear()
        gObjects = 0
        ReDim gRotate(0)
        ReDim gFlip(0)
        ReDim atPolyGenerated(0)
        ReDim atPolyParent(0)
        gShapeSelected = -1
        pt1set = False
        PolygonS = New List(Of String)
    End Sub

    ''' <summary>
    ''' Draws the sketch into SketchImage (transparent, so a template or photo behind shows) and keeps
    ''' gPath index-aligned with gShapeDef, in screen pixels (mm times gMag). With GenSketchCode set,
    ''' the outlines of shapes not yet generated go to PolygonS in pixels of Resolution mm.
    ''' </summary>
    Sub gRedraw()
        If gShapeDef.Count = 0 Then Exit Sub
        Dim mag As Integer = zoommag
        If ToolStripButton23.Checked Then mag = Math.Max(1, Math.Min((Panel1.Width - 4) \ sketchW, (Panel1.Height - 4) \ sketchH))
        gMagX = mag
        gMagY = mag
        If SketchImage.Width <> sketchW * mag OrElse SketchImage.Height <> sketchH * mag Then SketchImage = New Bitmap(sketchW * mag, sketchH * mag)
        ReDim Preserve atPolyGenerated(gObjects)
        Dim filled As Boolean = SketchFilledToolStripMenuItem.Checked
        Dim gr As Graphics = Graphics.FromImage(SketchImage)
        gr.Clear(Color.Transparent)
        If AntiAliasDisplayToolStripMenuItem.Checked Then gr.SmoothingMode = SmoothingMode.AntiAlias
        If ToolStripButton30.Checked Then
            For x As Integer = gridsize To sketchW Step gridsize
                gr.DrawLine(Pens.LightGray, x * mag, 0, x * mag, SketchImage.Height)
            Next
            For y As Integer = gridsize To sketchH Step gridsize
                gr.DrawLine(Pens.LightGray, 0, SketchImage.Height - y * mag, SketchImage.Width, SketchImage.Height - y * mag)
            Next
        End If
        While gPath.Count < gShapeDef.Count
            gPath.Add(New GraphicsPath)
        End While
        While gPath.Count > gShapeDef.Count
            gPath.RemoveAt(gPath.Count - 1)
        End While
        While gPathKey.Count < gPath.Count
            gPathKey.Add("")
        End While
        ' Shapes 1 and up first, then the preview in slot 0 on top.
        For j As Integer = 1 To gShapeDef.Count
            Dim i As Integer = j Mod gShapeDef.Count
            Dim f() As String = Split(gShapeDef(i), "/,")
            Dim c As Color = Color.Black
            If i = 0 Then c = Color.Gray
            If i = gShapeSelected Then c = Color.Red
            Using br As New SolidBrush(c), pn As New Pen(c)
                If f(0) = "A" Then
                    Dim p As Integer = CInt(Val(f(1)))
                    If p < 1 OrElse p >= i OrElse gPath(p).PointCount < 2 Then Continue For
                    ' Laying text out along a path is slow, so it is rebuilt only when the arc or its
                    ' parent changed.
                    Dim key As String = gShapeDef(i) & gShapeDef(p) & gRotate(p) & gFlip(p) & mag
                    If Not atPolyGenerated(i) OrElse gPathKey(i) <> key Then
                        atPath = New GraphicsPath
                        Using fnt As Font = SketchFont(f(3), Val(f(4)) * mag, CInt(Val(f(5))))
                            DrawTextOnPath(gr, br, fnt, f(2), gPath(p), Val(f(7)) < 2, CInt(Val(f(6))), (Val(f(7)) Mod 2) = 0, filled)
                        End Using
                        gPath(i) = atPath
                        atPath = Nothing
                        gPathKey(i) = key
                    ElseIf filled Then
                        gr.FillPath(br, gPath(i))
                    Else
                        gr.DrawPath(pn, gPath(i))
                    End If
                Else
                    gPath(i) = ShapePath(f, i, mag)
                    If f(0) = "L" OrElse Not filled Then gr.DrawPath(pn, gPath(i)) Else gr.FillPath(br, gPath(i))
                End If
            End Using
            If i = 0 OrElse i > gObjects Then Continue For
            If GenSketchCode AndAlso Not atPolyGenerated(i) Then
                Dim fp As GraphicsPath = CType(gPath(i).Clone, GraphicsPath)
                fp.Flatten(New Matrix(CSng(1 / (mag * Resolution)), 0, 0, CSng(1 / (mag * Resolution)), 0, 0), 0.5F)
                For Each poly As PointF() In SketchFigures(fp)
                    Dim outline As String = ""
                    For Each q As PointF In poly
                        outline &= q.X.ToString("0") & "," & q.Y.ToString("0") & ";"
                    Next
                    PolygonS.Add(outline)
                    ReDim Preserve atPolyParent(PolygonS.Count)
                    atPolyParent(PolygonS.Count - 1) = i
                Next
            End If
            atPolyGenerated(i) = True
        Next
        gr.Dispose()
        SketchLoading = False
        PBOriginal.Size = SketchImage.Size
        PBOriginal.Image = SketchImage
        PBOriginal.Invalidate()
    End Sub

    ' The path of an L, R, E or T entry in screen pixels, turned by gRotate and mirrored by gFlip
    ' about its centre.
    Private Function ShapePath(ByVal f() As String, ByVal i As Integer, ByVal mag As Integer) As GraphicsPath
        Dim p As New GraphicsPath
        Dim x As Single = CSng(Val(f(1)) * mag), y As Single = CSng(Val(f(2)) * mag)
        Dim w As Single = CSng(Val(f(3)) * mag), h As Single = CSng(Val(f(4)) * mag)
        Dim r As New RectangleF(Math.Min(x, x + w), Math.Min(y, y + h), Math.Abs(w), Math.Abs(h))
        Select Case f(0)
            Case "L"
                p.AddLine(x, y, w, h)
            Case "R"
                If w <> 0 AndAlso h <> 0 Then p.AddRectangle(r)
            Case "E"
                ' Four Bezier quarters clockwise from the right, as GDI+ builds an ellipse on Windows;
                ' libgdiplus runs AddEllipse and AddArc the other way, which would turn arc text round.
                If w <> 0 AndAlso h <> 0 Then
                    Dim cx As Single = r.X + r.Width / 2, cy As Single = r.Y + r.Height / 2, rx As Single = r.Width / 2, ry As Single = r.Height / 2, k As Single = 0.5523F
                    p.AddBeziers({New PointF(cx + rx, cy), New PointF(cx + rx, cy + k * ry), New PointF(cx + k * rx, cy + ry), New PointF(cx, cy + ry),
                                  New PointF(cx - k * rx, cy + ry), New PointF(cx - rx, cy + k * ry), New PointF(cx - rx, cy), New PointF(cx - rx, cy - k * ry),
                                  New PointF(cx - k * rx, cy - ry), New PointF(cx, cy - ry), New PointF(cx + k * rx, cy - ry), New PointF(cx + rx, cy - k * ry), New PointF(cx + rx, cy)})
                    p.CloseFigure()
                End If
            Case "T"
                Using fnt As Font = SketchFont(f(4), CSng(Val(f(5)) * mag), CInt(Val(f(7)))), sf As New StringFormat
                    sf.Alignment = CType(Val(f(6)), StringAlignment)
                    p.AddString(f(3), fnt.FontFamily, CInt(Val(f(7))), fnt.Size, New PointF(x, y), sf)
                End Using
        End Select
        If p.PointCount > 0 AndAlso (gRotate(i) <> 0 OrElse gFlip(i) = 1) Then
            Dim b As RectangleF = p.GetBounds
            Dim m As New Matrix
            m.RotateAt(gRotate(i), New PointF(b.X + b.Width / 2, b.Y + b.Height / 2))
            If gFlip(i) = 1 Then m.Multiply(New Matrix(-1, 0, 0, 1, 2 * (b.X + b.Width / 2), 0))
            p.Transform(m)
        End If
        Return p
    End Function

    Private Function SketchFont(ByVal name As String, ByVal size As Single, ByVal style As Integer) As Font
        If name = "" Then name = FontFamily.GenericSansSerif.Name
        Return New Font(name, Math.Max(1, size), CType(style, Drawing.FontStyle), GraphicsUnit.Pixel)
    End Function

    ' The figures of a path as point lists; a closed figure ends with its first point again.
    Private Function SketchFigures(ByVal p As GraphicsPath) As List(Of PointF())
        Dim figs As New List(Of PointF())
        Dim fig As New List(Of PointF)
        If p.PointCount = 0 Then Return figs
        Dim pts() As PointF = p.PathPoints
        Dim types() As Byte = p.PathTypes
        For k As Integer = 0 To pts.Length - 1
            If types(k) = PathPointType.Start AndAlso fig.Count > 0 Then
                If fig.Count > 1 Then figs.Add(fig.ToArray)
                fig.Clear()
            End If
            fig.Add(pts(k))
            If (types(k) And PathPointType.CloseSubpath) <> 0 Then
                fig.Add(fig(0))
                figs.Add(fig.ToArray)
                fig.Clear()
            End If
        Next
        If fig.Count > 1 Then figs.Add(fig.ToArray)
        Return figs
    End Function

    Sub ChangeShapeDef()
        If gShapeSelected > 0 Then
            gShapeDef(gShapeSelected) = gTemp
            ReDim Preserve atPolyGenerated(gObjects)
            atPolyGenerated(gShapeSelected) = False
            ' Arc text laid on this shape follows it.
            For i As Integer = 1 To gObjects
                Dim f() As String = Split(gShapeDef(i), "/,")
                If f(0) = "A" AndAlso Val(f(1)) = gShapeSelected Then atPolyGenerated(i) = False
            Next
        End If
        LinesGenerated = False
        gRedraw()
    End Sub

    ''' <summary>
    ''' Places characters of txt from cnt on along p1-p2 while they fit, turned to the segment (half a
    ''' turn more for reversed, counter-clockwise text) and set above or below it. cnt and p1 move on
    ''' past each character placed; "_" stands for a space and is only stepped over.
    ''' </summary>
    Sub DrawTextOnSegment(ByVal gr As Graphics, ByVal brush As Brush, ByVal font As Font, ByVal txt As String, ByRef cnt As Integer, ByRef p1 As PointF, ByVal p2 As PointF, ByVal above As Boolean, ByVal cw As Boolean, ByVal filled As Boolean)
        Dim dx As Single = p2.X - p1.X
        Dim dy As Single = p2.Y - p1.Y
        Dim seglen As Single = CSng(Math.Sqrt(dx * dx + dy * dy))
        Dim sf As StringFormat = StringFormat.GenericTypographic
        While cnt < txt.Length AndAlso seglen > 0
            Dim ch As String = txt.Substring(cnt, 1)
            Dim sz As SizeF = gr.MeasureString(ch, font, PointF.Empty, sf)
            If sz.Width > seglen Then Exit While
            If ch <> "_" Then
                Dim glyph As New GraphicsPath
                Dim org As New PointF(0, 0)
                Dim angle As Single = CSng(Math.Atan2(dy, dx) * 180 / Math.PI)
                If Not cw Then
                    org.X = -sz.Width
                    angle += 180
                End If
                If above = cw Then org.Y = -sz.Height
                glyph.AddString(ch, font.FontFamily, CInt(font.Style), font.Size, org, sf)
                Dim m As New Matrix
                m.Translate(p1.X, p1.Y)
                m.Rotate(angle)
                glyph.Transform(m)
                If filled Then gr.FillPath(brush, glyph) Else gr.DrawPath(New Pen(brush), glyph)
                If atPath IsNot Nothing Then atPath.AddPath(glyph, False)
            End If
            p1 = New PointF(p1.X + dx / seglen * sz.Width, p1.Y + dy / seglen * sz.Width)
            seglen -= sz.Width
            cnt += 1
        End While
    End Sub

    ''' <summary>
    ''' In trace mode a click traces the outline under it. In sketch mode the Select tool picks the
    ''' topmost shape under the cursor and starts a drag; a drawing tool's first click sets pt1 and
    ''' the next one adds the preview in slot 0 as a new shape (Text needs one click). On a picture
    ''' a press shows the original until MouseUp shows the adjusted one again.
    ''' </summary>
    Private Sub PBOriginal_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles PBOriginal.MouseDown
        If TraceMode Then
            TraceClick(e.Location)
            Return
        End If
        If Not SketchMode Then
            If AdjustedImage IsNot Nothing AndAlso OriginalImage IsNot Nothing Then PBOriginal.Image = OriginalImage
            Return
        End If
        If Not ToolStrip2.Visible Then Return
        If ToolStripButton17.Checked Then
            Dim hit As Integer = -1
            Using pn As New Pen(Color.Black, 8)
                For i As Integer = gObjects To 1 Step -1
                    If gPath(i).IsOutlineVisible(e.Location, pn) OrElse gPath(i).IsVisible(e.Location) OrElse ("TA".Contains(Strings.Left(gShapeDef(i), 1)) AndAlso gPath(i).GetBounds.Contains(e.Location)) Then
                        hit = i
                        Exit For
                    End If
                Next
            End Using
            gShapeSelected = -1
            Dim f() As String = Split(gShapeDef(Math.Max(hit, 0)), "/,")
            ' The font lists follow a selected text; they are set before it counts as selected, so
            ' their change handlers do not rewrite it.
            FontCB.Visible = f(0) = "T"
            FontSize.Visible = FontCB.Visible
            FontStyle.Visible = FontCB.Visible
            If FontCB.Visible Then
                gTextAlign = CInt(Val(f(6)))
                FontCB.SelectedIndex = FontCB.FindStringExact(f(4))
                FontSize.SelectedIndex = FontSize.FindStringExact(f(5))
                FontStyle.SelectedIndex = CInt(Val(f(7)))
            End If
            gShapeSelected = hit
            gMovePos = Point.Empty
            If hit > 0 Then gMovePos = e.Location
            gRedraw()
            Return
        End If
        If e.Button <> MouseButtons.Left Then Return
        Dim pt As New Point(CInt(e.X / gMagX), CInt(e.Y / gMagY))
        If Not ToolStripButton18.Checked AndAlso Not pt1set Then
            pt1 = pt
            initpt1 = pt
            pt1set = True
            Return
        End If
        If ToolStripButton29.Checked Then
            ' Arc text: the two clicks span the ellipse it runs on, and the A entry follows it.
            Dim w As Integer = pt.X - pt1.X, h As Integer = pt.Y - pt1.Y
            If ToolStripButton28.Checked Then h = Math.Sign(h) * Math.Abs(w)
            gShapeDef(0) = "E/," & pt1.X & "/," & pt1.Y & "/," & w & "/," & h & "/,1/,0/,0"
            AddSketchShape()
            gShapeDef(0) = "A/," & gObjects & "/,Text/," & FontCB2.Text & "/," & Val(FontSize2.Text) & "/," & Math.Max(0, FontStyle2.SelectedIndex) & "/,-1/,0"
            AddSketchShape()
            gShapeSelected = gObjects
            EditArcText()
            arctextediting = False
            ' Mono leaves a hosted control hidden.
            ArcTextNumeric.Visible = True
        ElseIf Strings.Left(gShapeDef(0), 1) <> "X" Then
            AddSketchShape()
        End If
        ' Multi Lines goes on from the end of the line just added.
        pt1set = ToolStripButton20.Checked
        If pt1set Then pt1 = New Point(CInt(Val(Split(gShapeDef(gObjects), "/,")(3))), CInt(Val(Split(gShapeDef(gObjects), "/,")(4))))
        gShapeDef(0) = "X/,0/,0/,0/,0/,0/,0/,0"
        gRedraw()
    End Sub

    ' Adds slot 0 as a new shape, with the rotation and flip given to the preview.
    Private Sub AddSketchShape()
        gObjects += 1
        gShapeDef.Add(gShapeDef(0))
        ReDim Preserve gRotate(gObjects)
        ReDim Preserve gFlip(gObjects)
        ReDim Preserve atPolyGenerated(gObjects)
        gRotate(gObjects) = gRotate(0)
        gFlip(gObjects) = gFlip(0)
        atPolyGenerated(gObjects) = False
        LinesGenerated = False
    End Sub

    Private Sub SketchToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SketchToolStripMenuItem.Click, ToolStripButton16.Click
        ' With a drawing loaded (and Skip Sketch Template off) the new sketch is laid over it, sized
        ' to its extents; otherwise Form5 asks for the size.
        If VectorMode AndAlso DXFPoints IsNot Nothing AndAlso DXFPoints.Count > 0 AndAlso Not SkipSketchTemplateToolStripMenuItem.Checked Then
            matchdxf2sketch = True
            sketchW = CInt(Math.Ceiling(maxx))
            sketchH = CInt(Math.Ceiling(maxy))
            drawDXF()
            ResetSketch()
            sloading = True
            PrepareSketch()
            Return
        End If
        matchdxf2sketch = False
        gSizeSet = False
        Me.Enabled = False
        form5mode = 0
        Form5.ShowDialog(Me)
    End Sub

    ' The drawing tools: one is checked at a time, and a change of tool drops the preview.
    Private Sub SketchTool_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton17.Click, ToolStripButton18.Click, ToolStripButton19.Click, ToolStripButton20.Click, ToolStripButton21.Click, ToolStripButton22.Click, ToolStripButton29.Click
        If sender Is ToolStripButton18 Then
            gText = InputBox("Enter Text:", "Text", gText)
            If gText = "" Then sender = ToolStripButton17
        End If
        For Each b As ToolStripButton In {ToolStripButton17, ToolStripButton18, ToolStripButton19, ToolStripButton20, ToolStripButton21, ToolStripButton22, ToolStripButton29}
            b.Checked = b Is sender
        Next
        FontCB.Visible = ToolStripButton18.Checked
        FontSize.Visible = FontCB.Visible
        FontStyle.Visible = FontCB.Visible
        gShapeSelected = -1
        gMovePos = Point.Empty
        If gShapeDef.Count > 0 Then gShapeDef(0) = "X/,0/,0/,0/,0/,0/,0/,0"
        pt1set = False
        gRedraw()
    End Sub

    Private Sub ToolStripButton23_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton23.Click
        ToolStripButton23.Checked = Not ToolStripButton23.Checked
        gRedraw()
    End Sub

    Private Sub ToolStripButton28_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton28.Click
        ToolStripButton28.Checked = Not ToolStripButton28.Checked
        gRedraw()
    End Sub

    Private Sub ToolStripButton24_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton24.Click
        Form1_KeyPress(Me, New KeyPressEventArgs("I"c))
    End Sub

    Private Sub ToolStripButton26_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton26.Click
        enterres()
    End Sub

    Private Sub ToolStripButton27_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton27.Click
        If Not SilentModeToolStripMenuItem.Checked AndAlso MessageBox.Show("Clear the sketch?", "Clear Sketch", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
        ResetSketch()
        LinesGenerated = False
        gRedraw()
    End Sub

End Class
