' Generates laser G-code from the current mode and imports vector files into the main form.
' ControlLaser chooses a path from shared flags: a pending trace is shown and converted first;
' with no adjusted image it runs DXF or sketch conversion; otherwise it builds raster G-code,
' optionally post-processes it and offers to save FileLines. ImportVector picks the DXF or PLT
' importer by extension and passes the chosen path through VectorFileName, which ImportDXF reads
' and then clears. A timer handler shows a license or trial message and ends the application.
Imports System.IO
Imports CsPotrace
Imports System.Drawing.Imaging

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub ControlLaser()
        ' Trace mode is switched off and its menu item unchecked even when there are no polygons,
        ' so the traced display and G-code step happens only once per trace request.
        If TraceMode Then
            If PolygonS.Count > 0 Then
                PBOriginal.Image = TracedImage
                PBOriginal.BackgroundImage = Nothing
                GenerateTraceGCode()
            End If
            TraceMode = False
            TraceImageToolStripMenuItem.Checked = False
        End If
        If AdjustedImage Is Nothing Then
            If VectorMode Then
                DXF2GCode()
                ' DXF conversion runs every time vector mode reaches here, while sketch processing
                ' runs only while LinesGenerated is false.
                LinesGenerated = True
            ElseIf SketchMode = True Then
                If LinesGenerated = False Then
                    ProcessSketchModes()
                End If
            End If
        Else
            If LinesGenerated = False Then
                If ImageTraced = True Then
                    GenerateTraceGCode()
                Else
                    Dim DialogResult As DialogResult
                    If SilentModeToolStripMenuItem.Checked = True Then
                        ' Silent mode answers Yes without prompting, so raster generation proceeds
                        ' unattended.
                        DialogResult = Windows.Forms.DialogResult.Yes
                    Else
                        DialogResult = MessageBox.Show("Generate G-Code?", "Generate G-Code", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

                    End If
                    If (DialogResult = Windows.Forms.DialogResult.Yes) Then

                        GenerateGCode()
                        ' Velocity mode post-processing takes precedence, and rapid blank runs
                        ' only when velocity mode is unchecked.
                        If VelocityModeToolStripMenuItem.Checked Then
                            VelocityModePP()
                        ElseIf RapidBlankToolStripMenuItem.Checked Then
                            RapidBlankPP()
                        End If

                        ' The save prompt is offered only when userValid equals 15; for any other
                        ' value the generated lines stay in memory.
                        If userValid = 15 Then
                            Dim DialogResult_S As DialogResult
                            If SilentModeToolStripMenuItem.Checked = True Then
                                ' In silent mode the save prompt is answered No, so nothing is
                                ' written to disk.
                                DialogResult_S = Windows.Forms.DialogResult.No
                            Else
                                DialogResult_S = MessageBox.Show("Save G-Code?", "Save G-Code", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

                            End If
                            If (DialogResult_S = Windows.Forms.DialogResult.Yes) Then
                                ' The suggested save name is the opened file's name without its
                                ' extension.
                                SaveFileDialog1.FileName = Path.GetFileNameWithoutExtension(OpenFileDialog1.FileName)
                                SaveFileDialog1.Filter = "G-Code files (*.nc)|*.nc|Text Files (*.txt)|*.txt|All files (*.*)|*.*"
                                SaveFileDialog1.Title = "Save G-Code File"
                                ' A Cancel result or an empty file name falls into the empty Then
                                ' branch, so the write happens only in Else.
                                If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.Cancel _
                           Or SaveFileDialog1.FileName = "" Then
                                Else
                                    ToolStripStatusLabel.Text = "Saving G-Code..."
                                    ' The refresh repaints the status label before the blocking
                                    ' write.
                                    Me.Refresh()
                                    File.WriteAllLines(SaveFileDialog1.FileName, FileLines)
                                    ToolStripStatusLabel.Text = "Done (" + FileLines.Count.ToString + " lines)"
                                End If
                            End If
                        End If
                    End If

                End If
            End If
        End If
        Cursor.Current = Cursors.WaitCursor

        Me.Refresh()
        Form3.Visible = True
    End Sub

    Private Sub TimeOut_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimeOut.Tick
        If quitprogram = True Then
            If Form3.Visible Then
                Form3.Close()
            End If
            Application.Exit()
            End
        End If
        ' A value of 9 shows the license message; any other value sets a 60-second interval and
        ' the quit flag before the trial message, and both paths then exit.
        If userValid = 9 Then
            MessageBox.Show("Unauthorized key code.", "Invalid License", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        Else
            TimeOut.Interval = 60000
            quitprogram = True
            MessageBox.Show("Time limit for evaluation has been reached," + vbNewLine + "trial program is now terminating.", "Time Limit", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End If
        Application.Exit()
        End

    End Sub

    Private Sub ToolStripButton1_MouseDown(sender As Object, e As MouseEventArgs) Handles ToolStripButton1.MouseDown
        ' Only a right click opens vector import from this button.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ImportVector()
        End If
    End Sub

    Private Sub ImportVector()
        OpenFileDialog1.Filter = "Vector files|*.dxf;*.plt|All files (*.*)|*.*"
        OpenFileDialog1.FileName = ""
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            VectorFileName = OpenFileDialog1.FileName

            ' UCase makes the check case-insensitive; any other extension, including files picked
            ' under All files, goes to the PLT importer.
            If UCase(Path.GetExtension(VectorFileName)) = ".DXF" Then
                ImportDXF()
                OpenFileDialog1.Dispose()
            Else
                ImportPLT()
                OpenFileDialog1.Dispose()
            End If

        Else
            VectorFileName = ""
            Exit Sub
        End If
    End Sub

    Private Sub ImportDXF()
        PBOriginal.BackgroundImage = Nothing
        TraceMode = False
        ImageTraced = False
        matchdxf2sketch = False
        TraceImageToolStripMenuItem.Checked = False
        ToolStripStatusLabel.Text = "Import DXF"
        Me.Refresh()

        Dim valid As Boolean

        ' An empty VectorFileName means no path was passed in, so a DXF dialog is shown; otherwise
        ' the passed path is placed in OpenFileDialog1.FileName without prompting.
        If VectorFileName = "" Then

            OpenFileDialog1.Filter = "AutoCAD DXF files|*.dxf|All files (*.*)|*.*"
            OpenFileDialog1.FileName = ""
            If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then

                valid = True

            Else
                Exit Sub
            End If
        Else
            OpenFileDialog1.Filter = "AutoCAD DXF files|*.dxf|All files (*.*)|*.*"
            OpenFileDialog1.FileName = VectorFileName
            valid = True


        End If

        If valid = True Then
            'load and draw DXF
            valid = False
            ' Clearing the passed path makes a later call with no path passed in prompt for a file
            ' again.
            VectorFileName = ""

            If OpenFileDialog1.FileName <> "" Then
                ReadDXFFile()
            End If
        End If
    End Sub

End Class
