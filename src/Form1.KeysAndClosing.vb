' Handles closing and keyboard shortcuts for the main form. Closing asks whether to discard
' unsaved generated G-code. Key presses in sketch mode delete, rotate, flip or edit shapes; when
' no shape is selected, rotate and flip apply to entry 0 instead. Delete in trace mode removes the
' last polygon and redraws. Shape changes keep the gShapeDef list and the gRotate, gFlip and
' atPolyGenerated arrays aligned by index, with gObjects as the upper bound.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The prompt appears only when userValid is 15, lines have been generated and the G-code
        ' is not yet saved; otherwise the form closes without asking.
        If userValid = 15 Then
            If LinesGenerated = True Then
                If GCodeSaved Then Exit Sub
                Dim result As DialogResult
                ' In silent mode the answer is taken as Yes, so the form closes without saving and
                ' without a dialog.
                If SilentModeToolStripMenuItem.Checked Then
                    result = Windows.Forms.DialogResult.Yes
                Else
                    result = MessageBox.Show("Exit without saving?", "Save G-Code", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                End If
                If result = Windows.Forms.DialogResult.Cancel Then
                    e.Cancel = True
                End If
                ' The question asks "exit without saving", so No means save first; savegcode runs
                ' and closing then continues, while Yes closes without saving.
                If result = Windows.Forms.DialogResult.No Then
                    savegcode()
                End If
            End If
        End If
    End Sub

    Private Sub Form1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' All keyboard shortcuts are ignored while ToolStrip3 is shown.
        If ToolStrip3.Visible Then Exit Sub
        If e.KeyCode = Keys.Delete And SketchMode Then
            gMovePos = Point.Empty
            If gShapeSelected > 0 Then
                Dim shift As Integer = 0
                ' An "A" entry is deleted together with the entry just before it, so two list
                ' entries go and every later index drops by 2.
                If Strings.Left(gShapeDef(gShapeSelected), 1) = "A" Then
                    gShapeDef.RemoveAt(gShapeSelected)
                    gShapeDef.RemoveAt(gShapeSelected - 1)
                    ' Field 1 of an "A" definition holds an entry index, so for each "A" entry
                    ' from gShapeSelected-1 on it is lowered by 2. From i = gShapeSelected-1 the
                    ' rotate and flip values are read two slots ahead: with gShapeSelected 5,
                    ' entries 4 and 5 go and gRotate(4) takes gRotate(6).
                    For i = 1 To gObjects - 2 'Adjust your parent Arc/Circle enclosure
                        Dim tDef() As String = Split(gShapeDef(i), "/,")
                        If gShapeSelected - 2 < i Then
                            If tDef(0) = "A" Then
                                tDef(1) = Val(tDef(1)) - 2
                                gShapeDef(i) = Join(tDef, "/,")
                            End If
                        End If
                        If gShapeSelected - 1 = i Then
                            shift = 2
                        End If
                        gRotate(i) = gRotate(i + shift)
                        gFlip(i) = gFlip(i + shift)
                    Next
                    gShapeSelected = -1
                    gObjects -= 2
                    ReDim Preserve gRotate(gObjects)
                    ReDim Preserve gFlip(gObjects)
                    ReDim Preserve atPolyGenerated(gObjects)
                    ' Once polygon parents exist, every entry is flagged as generated after
                    ' ResetSketchPoly rebuilds them with SketchLoading set.
                    If atPolyParent.Length > 0 Then
                        SketchLoading = True
                        ResetSketchPoly()
                        For i As Integer = 0 To gObjects
                            atPolyGenerated(i) = True
                        Next
                    End If
                    gRedraw()
                Else
                    gShapeDef.RemoveAt(gShapeSelected)
                    If atPolyParent.Length > 0 Then
                        ' Parent indices at or above the deleted index move down by one. The last
                        ' element of atPolyParent is left unchanged.
                        For i As Integer = 0 To atPolyParent.Length - 2
                            If gShapeSelected - 1 < atPolyParent(i) Then
                                atPolyParent(i) -= 1
                            End If
                        Next
                    End If
                    ' Same realignment as above, with a step of one. With gShapeSelected 3, field
                    ' 1 of "A" entries from index 3 on drops by 1, and from index 3 each array
                    ' slot takes the value of the next slot.
                    For i = 1 To gObjects - 1 'Adjust your parent Arc/Circle enclosure
                        Dim tDef() As String = Split(gShapeDef(i), "/,")
                        If gShapeSelected - 1 < i Then
                            If tDef(0) = "A" Then
                                tDef(1) = Val(tDef(1)) - 1
                                gShapeDef(i) = Join(tDef, "/,")
                            End If
                        End If
                        If gShapeSelected = i Then
                            shift = 1
                        End If
                        atPolyGenerated(i) = atPolyGenerated(i + shift)
                        gRotate(i) = gRotate(i + shift)
                        gFlip(i) = gFlip(i + shift)
                    Next
                    gShapeSelected = -1
                    gObjects -= 1
                    ReDim Preserve gRotate(gObjects)
                    ReDim Preserve gFlip(gObjects)
                    ReDim Preserve atPolyGenerated(gObjects)
                    gRedraw()
                End If
            End If
        ElseIf e.KeyCode = Keys.Escape And SketchMode Then
            ' Escape returns to the ToolStripButton17 tool, hides the font controls, clears the
            ' selection and resets preview entry 0 to an "X" definition with zeroed fields.
            ToolStripButton17.Checked = True
            ToolStripButton18.Checked = False
            ToolStripButton19.Checked = False
            ToolStripButton20.Checked = False
            ToolStripButton21.Checked = False
            ToolStripButton22.Checked = False
            FontCB.Visible = False
            FontSize.Visible = False
            FontStyle.Visible = False
            gShapeSelected = -1
            gShapeDef(0) = "X/,0/,0/,0/,0/,0/,0/,0"
            pt1set = False
            gRedraw()
        ElseIf e.KeyCode = Keys.ControlKey And SketchMode Then
            ToolStripButton28.Checked = Not ToolStripButton28.Checked
            gRedraw()
        ElseIf e.KeyCode = Keys.R And SketchMode Then
            If gShapeSelected > 0 Then
                ' Rotation moves in 45 degree steps through 0 to 315 and wraps, so 315 + 45
                ' becomes 0.
                gRotate(gShapeSelected) += 45
                If gRotate(gShapeSelected) > 315 Then gRotate(gShapeSelected) = 0
                gRedraw()
            Else
                gRotate(0) += 45
                If gRotate(0) > 315 Then gRotate(0) = 0
                gRedraw()
            End If
        ElseIf e.KeyCode = Keys.L And SketchMode Then
            If gShapeSelected > 0 Then
                gRotate(gShapeSelected) -= 45
                ' Going below 0 wraps to 315.
                If gRotate(gShapeSelected) < 0 Then gRotate(gShapeSelected) = 315
                gRedraw()
            Else
                gRotate(0) -= 45
                If gRotate(0) < 0 Then gRotate(0) = 315
                gRedraw()
            End If
        ElseIf e.KeyCode = Keys.F And SketchMode Then
            If gShapeSelected > 0 Then
                ' Flip only switches between 0 and 1.
                gFlip(gShapeSelected) += 1
                If gFlip(gShapeSelected) > 1 Then gFlip(gShapeSelected) = 0
                gRedraw()
            Else
                gFlip(0) += 1
                If gFlip(0) > 1 Then gFlip(0) = 0
                gRedraw()
            End If
        ElseIf e.KeyCode = Keys.C And SketchMode Then
            ' Alignment cycles 0, 1, 2, 0. A selected "T" entry is redrawn at once through
            ' SketchChangeFont.
            gTextAlign += 1
            If gTextAlign > 2 Then gTextAlign = 0
            If gShapeSelected > 0 Then
                If Strings.Left(gShapeDef(gShapeSelected), 1) = "T" Then Call SketchChangeFont()
            End If
        ElseIf e.KeyCode = Keys.P And SketchMode Then
            If gShapeSelected > 0 Then
                ' "A" entries are edited through EditArcText. Any other selected shape opens Form5
                ' as a modal dialog in mode 1, with this form disabled and gChanged cleared first.
                If Strings.Left(gShapeDef(gShapeSelected), 1) = "A" Then
                    EditArcText()
                    Exit Sub
                End If
                gChanged = False
                form5mode = 1
                Me.Enabled = False
                Form5.ShowDialog(Me)
            End If
        ElseIf e.KeyCode = Keys.Delete And TraceMode Then
            ' Each Delete removes only the most recently added polygon. The image is then rebuilt
            ' from adjustimage and converted to black and white before the trace is drawn again.
            If PolygonS.Count > 0 Then
                PolygonS.RemoveAt(PolygonS.Count - 1)
            End If
            adjustimage()
            AdjustedImage = blackwhite(AdjustedImage)
            PBOriginal.Image = AdjustedImage
            drawTrace()
        End If
    End Sub

    Private Sub Form1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Keys typed into ArcTextBox are left to that box and are not treated as shortcuts.
        If ArcTextBox.Focused Then Exit Sub
        Dim prevState As Boolean = LinesGenerated
        If Not ArcTextBox.Focused Then
            If Char.ToUpper(e.KeyChar) = "Z" Then
                ' The menu item and ToolStripButton9 are each toggled on their own, and
                ' ToolStripButton23 copies button 9. The menu item's state is saved to
                ' My.Settings.setzoom.
                AutoZoomToolStripMenuItem1.Checked = Not AutoZoomToolStripMenuItem1.Checked
                ToolStripButton9.Checked = Not ToolStripButton9.Checked
                ToolStripButton23.Checked = ToolStripButton9.Checked
                If AutoZoomToolStripMenuItem1.Checked = True Then
                    My.Settings.setzoom = True
                Else
                    My.Settings.setzoom = False
                End If
            ElseIf Char.ToUpper(e.KeyChar) = "I" Then
                ' Both overlay buttons follow the menu item, and the five labels are shown or
                ' hidden to match it.
                OverlayDetailsToolStripMenuItem.Checked = Not OverlayDetailsToolStripMenuItem.Checked
                ToolStripButton10.Checked = OverlayDetailsToolStripMenuItem.Checked
                ToolStripButton24.Checked = OverlayDetailsToolStripMenuItem.Checked
                If OverlayDetailsToolStripMenuItem.Checked Then
                    ImageLabel.Visible = True
                    OutputLabel.Visible = True
                    FLabel.Visible = True
                    PLabel.Visible = True
                    OLabel.Visible = True
                Else
                    ImageLabel.Visible = False
                    OutputLabel.Visible = False
                    FLabel.Visible = False
                    PLabel.Visible = False
                    OLabel.Visible = False
                End If
            End If
            ' LinesGenerated is saved before UpdateImage and restored after it, so these display
            ' toggles leave that flag as it was.
            UpdateImage()
            LinesGenerated = prevState
        End If
    End Sub

End Class
