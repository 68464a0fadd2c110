' Runs one dialog with four panels, chosen in Shown by Form1.form5mode. Mode 1 edits the selected
' shape's position, size, rotation and text. Mode 2 sets amounts added to the canvas height and
' width. Mode 3 sets a new canvas size at the same aspect ratio, and any other mode picks a preset
' or custom sketch size. In mode 1 the shape definition is split on "/," into fields and shown
' with Y measured from the opposite edge (sketchH minus the stored value), and Validated handlers
' rebuild it into Form1.gTemp through gEdit. Results are left in Form1's fields, this form's own
' boxes and My.Settings rather than returned, and each close path re-enables Form1.
Imports System.ComponentModel

Public Class Form5
    ''' <summary>
    ''' Load clears this and only the mode 1 branch of Shown sets it, after filling every box, so
    ''' gEdit changes nothing in other modes or before the adjust panel holds the selected shape.
    ''' </summary>
    Dim useredit As Boolean 'defeat text changed at beginning and end
    Dim testv As Object
    Dim resettingboxes As Boolean
    ''' <summary>
    ''' Each preset writes fixed sizes into SXSize and SYSize and records its number, 1 to 5, in
    ''' My.Settings.sketchs.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton1.CheckedChanged
        SXSize.Value = 150
        SYSize.Value = 150
        My.Settings.sketchs = 1
    End Sub

    Private Sub RadioButton2_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton2.CheckedChanged
        SXSize.Value = 170
        SYSize.Value = 220
        My.Settings.sketchs = 2
    End Sub

    Private Sub RadioButton3_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton3.CheckedChanged
        SXSize.Value = 400
        SYSize.Value = 300
        My.Settings.sketchs = 3
    End Sub

    Private Sub RadioButton4_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton4.CheckedChanged
        SXSize.Value = 1200
        SYSize.Value = 850
        My.Settings.sketchs = 4
    End Sub

    Private Sub RadioButton5_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton5.CheckedChanged
        ' For the custom choice, sketchs is set first and then the last custom size saved by the
        ' SXSize and SYSize LostFocus handlers is restored.
        My.Settings.sketchs = 5
        SXSize.Value = My.Settings.sketchx
        SYSize.Value = My.Settings.sketchy
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' In mode 1 the setup panel is hidden, so this does nothing there; otherwise it sets
        ' Form1.gSizeSet and closes, and FormClosing then re-enables Form1.
        If Form1.form5mode = 1 Then
            Exit Sub
        End If

        Form1.gSizeSet = True
        Me.Close()
    End Sub

    Private Sub Form5_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Runs on every close, including closes not made by a button handler, so Form1 is enabled
        ' again whichever way the dialog ends.
        Form1.Enabled = True
    End Sub

    Private Sub Form5_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Enter does not apply the adjust panel while BigTextBox has focus, and Shown also clears
        ' AcceptButton for text shapes, so Enter is left to the text box.
        If e.KeyCode = Keys.Enter And SketchSetupPanel.Visible Then
            Button1_Click(sender, e)
        End If
        If e.KeyCode = Keys.Enter And SketchAdjustPanel.Visible _
            AndAlso Not BigTextBox.Focused Then
            Button2_Click(sender, e)
        End If
    End Sub

    Private Sub Form5_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        useredit = False
    End Sub

    Private Sub Form5_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' In mode 1, gChanged is reset and useredit is held False until every box has been filled
        ' from the selected shape.
        If Form1.form5mode = 1 Then
            Form1.gChanged = False
            useredit = False
            SketchAdjustPanel.Visible = True
            SketchSetupPanel.Visible = False
            SketchRescalePanel.Visible = False
            CanvasSizePanel.Visible = False
            Me.AcceptButton = Button2
            Me.CancelButton = Button3
            BigTextBox.Enabled = True
            XStart.Enabled = True
            YStart.Enabled = True
            XEnd.Enabled = True
            YEnd.Enabled = True
            XWidth.Enabled = True
            YHeight.Enabled = True
            Rotation.Enabled = True
            FlipCB.Enabled = True
            TextAlignCB.Enabled = True
            BigTextBox.Text = ""
            xw.Text = "W"
            ' gTemp starts as an unchanged copy of the selected definition; field 0 is the shape
            ' letter and the remaining fields are separated by "/,".
            Form1.gTemp = Form1.gShapeDef(Form1.gShapeSelected)
            Dim values As String() = Split(Form1.gTemp, "/,")
            If values(0) = "T" Then
                Label4.Text = "TEXT"
                Me.AcceptButton = Nothing
                ' For text, field 3 holds the text, fields 1 and 2 the anchor and field 6 the
                ' alignment index. Width and height come from the drawn path's bounds divided by
                ' Form1.gMagX and gMagY, so they are display only and their boxes are disabled.
                BigTextBox.Text = values(3)
                XStart.Text = Val(values(1)).ToString("0.00")
                XWidth.Text = ((Form1.gPath(Form1.gShapeSelected).GetBounds.Width) / (Form1.gMagX)).ToString("0.00")
                YHeight.Text = ((Form1.gPath(Form1.gShapeSelected).GetBounds.Height) / (Form1.gMagY)).ToString("0.00")
                ' YStart shows the top edge from the other side: sketchH minus stored Y minus
                ' height, e.g. sketchH 200, Y 50, height 10 gives 140.00; gEdit reverses this.
                YStart.Text = (Form1.sketchH - Val(values(2)) - Val(YHeight.Text)).ToString("0.00")
                XEnd.Text = ""
                YEnd.Text = ""
                XEnd.Enabled = False
                YEnd.Enabled = False
                XWidth.Enabled = False
                YHeight.Enabled = False
                Rotation.Text = Val(Form1.gRotate(Form1.gShapeSelected)).ToString("0")
                If (Form1.gFlip(Form1.gShapeSelected) = 1) Then
                    FlipCB.Checked = True
                Else
                    FlipCB.Checked = False
                End If
                ' The string field is converted implicitly to the combo box index.
                TextAlignCB.SelectedIndex = values(6)
            ElseIf values(0) = "R" Then
                Label4.Text = "RECTANGLE"
                ' Fields 3 and 4 are a signed width and height added to the start point, so XEnd
                ' is X plus width and YEnd is the flipped Y plus height, e.g. sketchH 200, Y 30,
                ' height 40 gives YStart 170.00 and YEnd 130.00; the width and height boxes show
                ' magnitudes only.
                XStart.Text = Val(values(1)).ToString("0.00")
                YStart.Text = (Form1.sketchH - Val(values(2))).ToString("0.00")
                BigTextBox.Enabled = False
                FlipCB.Enabled = False
                TextAlignCB.Enabled = False
                YHeight.Enabled = False
                XWidth.Enabled = False
                XEnd.Text = (Val(values(3)) + Val(values(1))).ToString("0.00")
                YEnd.Text = (Form1.sketchH - Val(values(4)) - Val(values(2))).ToString("0.00")
                XWidth.Text = Math.Abs(Val(values(3))).ToString("0.00")
                YHeight.Text = Math.Abs(Val(values(4))).ToString("0.00")
                Rotation.Text = Val(Form1.gRotate(Form1.gShapeSelected)).ToString("0")
            ElseIf values(0) = "E" Then
                Label4.Text = "ELLIPSE"
                ' Ellipses use the same field layout and conversions as rectangles.
                XStart.Text = Val(values(1)).ToString("0.00")
                YStart.Text = (Form1.sketchH - Val(values(2))).ToString("0.00")
                BigTextBox.Enabled = False
                FlipCB.Enabled = False
                TextAlignCB.Enabled = False
                YHeight.Enabled = False
                XWidth.Enabled = False
                XEnd.Text = (Val(values(3)) + Val(values(1))).ToString("0.00")
                YEnd.Text = (Form1.sketchH - Val(values(4)) - Val(values(2))).ToString("0.00")
                XWidth.Text = Math.Abs(Val(values(3))).ToString("0.00")
                YHeight.Text = Math.Abs(Val(values(4))).ToString("0.00")
                Rotation.Text = Val(Form1.gRotate(Form1.gShapeSelected)).ToString("0")
            ElseIf values(0) = "L" Then
                Label4.Text = "LINE"
                xw.Text = "L"
                BigTextBox.Enabled = False
                FlipCB.Enabled = False
                TextAlignCB.Enabled = False
                YHeight.Enabled = False
                XWidth.Enabled = False
                YHeight.Text = ""
                ' Fields 1 to 4 of a line are its two end points, each Y flipped by sketchH;
                ' XWidth, relabelled "L", shows the length, e.g. (0,0) to (3,4) gives 5.00.
                XStart.Text = Val(values(1)).ToString("0.00")
                YStart.Text = (Form1.sketchH - Val(values(2))).ToString("0.00")
                XEnd.Text = Val(values(3)).ToString("0.00")
                YEnd.Text = (Form1.sketchH - Val(values(4))).ToString("0.00")
                XWidth.Text = Math.Sqrt(Math.Abs(Val(values(1)) - Val(values(3))) ^ 2 + Math.Abs(Val(values(2)) - Val(values(4))) ^ 2).ToString("0.00")
                Rotation.Text = Val(Form1.gRotate(Form1.gShapeSelected)).ToString("0")
            End If
            ' Only from here on may gEdit write the shape back.
            useredit = True
        ElseIf Form1.form5mode = 2 Then
            ' resettingboxes stops the TextChanged handlers from running while the boxes are reset
            ' here.
            resettingboxes = True
            ' If the saved amounts would leave a height below 10, both height boxes go back to 0,
            ' and the same check applies to width; Label12 and Label13 then show the resulting
            ' width and height.
            If Form1.sketchH + Val(TextBox1.Text) + Val(TextBox2.Text) < 10 Then
                TextBox1.Text = "0"
                TextBox2.Text = "0"
            End If
            If Form1.sketchW + Val(TextBox3.Text) + Val(TextBox4.Text) < 10 Then
                TextBox3.Text = "0"
                TextBox4.Text = "0"
            End If
            Label12.Text = Form1.sketchW + Val(TextBox3.Text) + Val(TextBox4.Text)
            Label13.Text = Form1.sketchH + Val(TextBox1.Text) + Val(TextBox2.Text)
            SketchAdjustPanel.Visible = False
            SketchRescalePanel.Visible = False
            SketchSetupPanel.Visible = False
            CanvasSizePanel.Visible = True
            resettingboxes = False
            Me.AcceptButton = Button4
            Me.CancelButton = Button5
        ElseIf Form1.form5mode = 3 Then
            ' The rescale panel starts from the current canvas size.
            SOSizeLabel.Text = Form1.sketchW & " x " & Form1.sketchH & " mm"
            NSWidth.Text = Form1.sketchW
            NSHeight.Text = Form1.sketchH
            SketchAdjustPanel.Visible = False
            SketchSetupPanel.Visible = False
            SketchRescalePanel.Visible = True
            CanvasSizePanel.Visible = False
            Me.AcceptButton = Button7
            Me.CancelButton = Button8
        Else
            ' The default setup panel has no CancelButton, so Escape is not tied to any button
            ' here.
            SketchAdjustPanel.Visible = False
            CanvasSizePanel.Visible = False
            SketchSetupPanel.Visible = True
            SketchRescalePanel.Visible = False
            Me.AcceptButton = Button1
            Me.CancelButton = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the selected shape from the boxes into Form1.gTemp, not gShapeDef, by reversing
    ''' Shown's conversions, and writes rotation and flip straight into Form1's arrays. Text shapes
    ''' are rebuilt only when gChanged is True, which this form sets only in Button2_Click just
    ''' before calling here; rectangles, ellipses and lines are rebuilt on every Validated.
    ''' </summary>
    Private Sub gEdit()
        If Not useredit Then
            Exit Sub
        End If
        Form1.gTemp = Form1.gShapeDef(Form1.gShapeSelected)
        Dim values As String() = Split(Form1.gTemp, "/,")
        If values(0) = "T" AndAlso Form1.gChanged Then
            values(3) = BigTextBox.Text
            values(1) = XStart.Text
            ' Reverses Shown's conversion, e.g. 200 - 140 - 10 gives back Y 50.
            values(2) = Form1.sketchH - Val(YStart.Text) - Val(YHeight.Text)
            Form1.gRotate(Form1.gShapeSelected) = Rotation.Text
            If FlipCB.Checked = True Then
                Form1.gFlip(Form1.gShapeSelected) = 1
            Else
                Form1.gFlip(Form1.gShapeSelected) = 0
            End If
            values(6) = TextAlignCB.SelectedIndex
        ElseIf values(0) = "R" Or values(0) = "E" Then
            ' values(1) is set first because the next lines read it; XEnd.Text is subtracted as a
            ' number, so it relies on XEnd_Validated having normalised it.
            values(1) = XStart.Text
            values(2) = Form1.sketchH - Val(YStart.Text)
            values(3) = XEnd.Text - Val(values(1))
            ' YStart minus YEnd gives the signed height, e.g. 170 - 130 = 40, matching Shown's
            ' example; the magnitude boxes are then refreshed.
            values(4) = Val(YStart.Text) - Val(YEnd.Text)
            XWidth.Text = Math.Abs(Val(values(3))).ToString("0.00")
            YHeight.Text = Math.Abs(Val(values(4))).ToString("0.00")
            Form1.gRotate(Form1.gShapeSelected) = Rotation.Text
        ElseIf values(0) = "L" Then
            values(1) = XStart.Text
            values(2) = Form1.sketchH - Val(YStart.Text)
            values(3) = XEnd.Text
            values(4) = Form1.sketchH - Val(YEnd.Text)
            ' The length shown in XWidth is recomputed from the new end points.
            XWidth.Text = Math.Sqrt(Math.Abs(Val(values(1)) - Val(values(3))) ^ 2 + Math.Abs(Val(values(2)) - Val(values(4))) ^ 2).ToString("0.00")
            Form1.gRotate(Form1.gShapeSelected) = Rotation.Text
        End If

        ' Joining with the same separator keeps every field at its original position.
        Form1.gTemp = String.Join("/,", values)
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' Closes without calling gEdit, and gChanged stays False from Shown, but gTemp and gRotate
        ' may already hold values written by earlier Validated handlers.
        Form1.Enabled = True
        Me.Close()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' gChanged must be set before gEdit so its text branch applies.
        Form1.gChanged = True
        gEdit()
        Form1.Enabled = True
        Me.Close()
    End Sub

    Private Sub FlipCB_Validated(sender As Object, e As EventArgs) Handles FlipCB.Validated
        ' Flip only matters for text shapes, whose branch in gEdit waits for gChanged.
        gEdit()

    End Sub

    Private Sub TextAlignCB_Validated(sender As Object, e As EventArgs) Handles TextAlignCB.Validated
        gEdit()

    End Sub

    Private Sub XWidth_Validated(sender As Object, e As EventArgs) Handles XWidth.Validated
        gEdit()

    End Sub

    Private Sub YHeight_Validated(sender As Object, e As EventArgs) Handles YHeight.Validated
        gEdit()

    End Sub

    Private Sub YEnd_Validated(sender As Object, e As EventArgs) Handles YEnd.Validated
        ' The text is normalised by Val, which takes the leading number or 0, and a value above
        ' the canvas height is replaced by half of it, e.g. sketchH 300 and 350 gives 150; gEdit
        ' then applies the change.
        Try
            YEnd.Text = Val(YEnd.Text).ToString
            If (Val(YEnd.Text)) > Form1.sketchH Then
                YEnd.Text = Val(Form1.sketchH) / 2
            End If
        Catch ex As Exception
        End Try
        gEdit()

    End Sub

    Private Sub XEnd_Validated(sender As Object, e As EventArgs) Handles XEnd.Validated
        ' Same as YEnd but checked against sketchW.
        Try
            XEnd.Text = Val(XEnd.Text).ToString
            If (Val(XEnd.Text)) > Form1.sketchW Then
                XEnd.Text = Val(Form1.sketchW) / 2
            End If
        Catch ex As Exception
        End Try
        gEdit()

    End Sub

    Private Sub Rotation_Validated(sender As Object, e As EventArgs) Handles Rotation.Validated
        Try
            ' A rotation above 360 is reset to 0; negative values are kept.
            Rotation.Text = Val(Rotation.Text).ToString
            If Val(Rotation.Text) > 360 Then
                Rotation.Text = "0"
            End If
        Catch ex As Exception
        End Try
        gEdit()

    End Sub

    Private Sub YStart_Validated(sender As Object, e As EventArgs) Handles YStart.Validated
        Try
            YStart.Text = Val(YStart.Text).ToString
            If (Val(YStart.Text)) > Form1.sketchH Then
                YStart.Text = Val(Form1.sketchH) / 2
            End If
        Catch ex As Exception
        End Try
        gEdit()

    End Sub

    Private Sub XStart_Validated(sender As Object, e As EventArgs) Handles XStart.Validated
        Try
            XStart.Text = Val(XStart.Text).ToString
            If (Val(XStart.Text)) > Form1.sketchW Then
                XStart.Text = Val(Form1.sketchW) / 2
            End If
        Catch ex As Exception
        End Try
        gEdit()

    End Sub

    Private Sub SXSize_LostFocus(sender As Object, e As EventArgs) Handles SXSize.LostFocus
        ' Saves the custom width as a whole number when the box loses focus; RadioButton5 restores
        ' it.
        My.Settings.sketchx = Convert.ToInt32(SXSize.Value)
    End Sub

    Private Sub SYSize_LostFocus(sender As Object, e As EventArgs) Handles SYSize.LostFocus
        My.Settings.sketchy = Convert.ToInt32(SYSize.Value)
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        ' Keeps the four amounts in TextBox1 to TextBox4 and closes.
        Try
            testv = Val(TextBox1.Text)
            testv = Val(TextBox2.Text)
            testv = Val(TextBox3.Text)
            testv = Val(TextBox4.Text)
        Catch ex As Exception
            TextBox1.Text = "0"
            TextBox2.Text = "0"
            TextBox3.Text = "0"
            TextBox4.Text = "0"
        End Try
        Form1.Enabled = True
        Me.Close()
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        ' Cancelling zeroes all four amounts before closing, so no change to the canvas size is
        ' left.
        TextBox1.Text = "0"
        TextBox2.Text = "0"
        TextBox3.Text = "0"
        TextBox4.Text = "0"
        Form1.Enabled = True
        Me.Close()
    End Sub

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged
        ' The resulting height is kept at least 10 by setting this box to whatever makes the total
        ' exactly 10, e.g. sketchH 100, TextBox2 0 and typing -95 gives 10 - 100 = -90. Setting
        ' Text here runs this handler again, and that pass sees a total of 10 and only refreshes
        ' the label.
        If resettingboxes = True Then
            Exit Sub
        End If
        Try
            testv = Val(TextBox1.Text)
        Catch ex As Exception
            TextBox1.Text = "0"
        End Try
        If Form1.sketchH + Val(TextBox1.Text) + Val(TextBox2.Text) < 10 Then
            TextBox1.Text = 10 - (Form1.sketchH + Val(TextBox2.Text))
        End If
        Label13.Text = Form1.sketchH + Val(TextBox1.Text) + Val(TextBox2.Text)
    End Sub

    Private Sub TextBox2_TextChanged(sender As Object, e As EventArgs) Handles TextBox2.TextChanged
        ' Same as TextBox1, with TextBox1 as the partner box.
        If resettingboxes = True Then
            Exit Sub
        End If
        Try
            testv = Val(TextBox2.Text)
        Catch ex As Exception
            TextBox2.Text = "0"
        End Try
        If Form1.sketchH + Val(TextBox1.Text) + Val(TextBox2.Text) < 10 Then
            TextBox2.Text = 10 - (Form1.sketchH + Val(TextBox1.Text))
        End If
        Label13.Text = Form1.sketchH + Val(TextBox1.Text) + Val(TextBox2.Text)
    End Sub

    Private Sub TextBox3_TextChanged(sender As Object, e As EventArgs) Handles TextBox3.TextChanged
        ' Width counterpart of TextBox1, paired with TextBox4 and shown in Label12.
        If resettingboxes = True Then
            Exit Sub
        End If
        Try
            testv = Val(TextBox3.Text)
        Catch ex As Exception
            TextBox3.Text = "0"
        End Try
        If Form1.sketchW + Val(TextBox3.Text) + Val(TextBox4.Text) < 10 Then
            TextBox3.Text = 10 - (Form1.sketchW + Val(TextBox4.Text))
        End If
        Label12.Text = Form1.sketchW + Val(TextBox3.Text) + Val(TextBox4.Text)
    End Sub

    Private Sub TextBox4_TextChanged(sender As Object, e As EventArgs) Handles TextBox4.TextChanged
        ' Same as TextBox3, with TextBox3 as the partner box.
        If resettingboxes = True Then
            Exit Sub
        End If
        Try
            testv = Val(TextBox4.Text)
        Catch ex As Exception
            TextBox4.Text = "0"
        End Try
        If Form1.sketchW + Val(TextBox3.Text) + Val(TextBox4.Text) < 10 Then
            TextBox4.Text = 10 - (Form1.sketchW + Val(TextBox3.Text))
        End If
        Label12.Text = Form1.sketchW + Val(TextBox3.Text) + Val(TextBox4.Text)
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        ' Each assignment runs its TextChanged handler, which refreshes the size labels.
        TextBox1.Text = "0"
        TextBox2.Text = "0"
        TextBox3.Text = "0"
        TextBox4.Text = "0"
    End Sub

    Private Sub NSWidth_Validating(sender As Object, e As CancelEventArgs) Handles NSWidth.Validating
        ' A new width sets the height from the current aspect ratio, rounded to a whole number,
        ' e.g. a 200 x 100 sketch and width 300 gives height 150; an empty box falls back to the
        ' current width.
        If NSWidth.Text = "" Then
            NSWidth.Text = Form1.sketchW
        End If
        NSHeight.Text = Format(Val(NSWidth.Text) * (Form1.sketchH / Form1.sketchW), "0")
    End Sub

    Private Sub NSHeight_Validating(sender As Object, e As CancelEventArgs) Handles NSHeight.Validating
        ' The inverse of the width rule, e.g. a 200 x 100 sketch and height 50 gives width 100.
        If NSHeight.Text = "" Then
            NSHeight.Text = Form1.sketchH
        End If
        NSWidth.Text = Format(Val(NSHeight.Text) / (Form1.sketchH / Form1.sketchW), "0")
    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        ' Keeps the new size in NSWidth and NSHeight and closes.
        Form1.Enabled = True
        Me.Close()
    End Sub

    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        ' Cancelling puts the current size back in both boxes before closing.
        NSWidth.Text = Form1.sketchW
        NSHeight.Text = Form1.sketchH
        Form1.Enabled = True
        Me.Close()
    End Sub
End Class
