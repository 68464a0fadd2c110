' Handles toolbar and menu events for the cooldown value, the Z-axis mode setting, font changes on
' selected text shapes, and tracing. Text shapes live in gShapeDef as "/,"-separated fields: font
' edits overwrite fields 4 to 7, rejoin them and redraw. Raster2Vector switches trace mode.
' Entering it saves the chosen pre-trace button as PreTraceMode and starts an empty PolygonS list.
' Leaving it draws the collected polygons and generates G-code.
Imports System.IO.Ports
Imports System.Drawing.Drawing2D
Imports CsPotrace
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Window
Imports System.Management

Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    Private Sub ToolStripTextBox2_LostFocus(sender As Object, e As EventArgs) Handles ToolStripTextBox2.LostFocus
        Try
            ' Subtracting 1 forces the text into a number, so non-numeric text throws and the
            ' Catch resets everything to 0. Adding 1 back restores the entry, for example "250"
            ' gives 249 and then 250.
            mpdelay = Val(ToolStripTextBox2.Text - 1)
            mpdelay = mpdelay + 1
            My.Settings.cooldown = mpdelay
        Catch ex As Exception
            mpdelay = 0
            ToolStripTextBox2.Text = "0"
            My.Settings.cooldown = mpdelay
        End Try
    End Sub


    Private Sub LaserEnableZAxisToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LaserEnableZAxisToolStripMenuItem.Click
        LinesGenerated = False
        LaserEnableZAxisToolStripMenuItem.Checked = Not LaserEnableZAxisToolStripMenuItem.Checked

        If LaserEnableZAxisToolStripMenuItem.Checked Then
            My.Settings.cncmode = True
        Else
            My.Settings.cncmode = False
        End If
    End Sub

    Private Sub FontCB_SelectedIndexChanged(sender As Object, e As EventArgs) Handles FontCB.SelectedIndexChanged
        ' Index 0 means nothing is selected, and only definitions starting with "T" are text
        ' shapes.
        If gShapeSelected > 0 Then
            If Strings.Left(gShapeDef(gShapeSelected), 1) = "T" Then
                SketchChangeFont()
            End If
        End If
    End Sub
    Private Sub FontSize_SelectedIndexChanged(sender As Object, e As EventArgs) Handles FontSize.SelectedIndexChanged
        If gShapeSelected > 0 Then
            If Strings.Left(gShapeDef(gShapeSelected), 1) = "T" Then
                SketchChangeFont()
            End If
        End If
    End Sub
    Private Sub FontStyle_SelectedIndexChanged(sender As Object, e As EventArgs) Handles FontStyle.SelectedIndexChanged
        If gShapeSelected > 0 Then
            If Strings.Left(gShapeDef(gShapeSelected), 1) = "T" Then
                SketchChangeFont()
            End If
        End If
    End Sub
    Private Sub SketchChangeFont()
        ' The definition must split into at least eight fields, or assigning index 7 throws.
        Dim ShapeParams() As String = Split(gShapeDef(Me.gShapeSelected), "/,")

        ShapeParams(4) = Me.FontCB.Text
        ShapeParams(5) = Me.FontSize.Text
        ShapeParams(6) = Me.gTextAlign
        ShapeParams(7) = Me.FontStyle.SelectedIndex

        ' Rejoining with the same separator leaves every other field unchanged.
        gShapeDef(Me.gShapeSelected) = String.Join("/,", ShapeParams)
        gRedraw()
    End Sub

    Private Sub TraceImageToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TraceImageToolStripMenuItem.Click
        Raster2Vector()
    End Sub
    Private Sub TraceImageToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles TraceImageToolStripMenuItem1.Click
        Raster2Vector()
    End Sub
    Private Sub Raster2Vector()
        If AdjustedImage Is Nothing Then Return
        If TraceMode Then
            TraceMode = False
            ' With no polygons, drawing and G-code generation are skipped, but trace mode is still
            ' turned off.
            If PolygonS.Count > 0 Then
                drawTrace()
                PBOriginal.Image = TracedImage
                PBOriginal.BackgroundImage = Nothing
                GenerateTraceGCode()
            End If
            TraceImageToolStripMenuItem.Checked = False
        Else
            ' Later checks override earlier ones, so if buttons 3 and 5 are both checked,
            ' PreTraceMode becomes 2.
            If ToolStripButton3.Checked Then
                PreTraceMode = 0
            End If
            If ToolStripButton4.Checked Then
                PreTraceMode = 1
            End If
            If ToolStripButton5.Checked Then
                PreTraceMode = 2
            End If
            ' The earlier button choice is already stored in PreTraceMode before button 3 is
            ' clicked.
            ToolStripButton3.PerformClick()

            UpdateImage()
            ' A fresh list drops the polygons from any earlier trace.
            PolygonS = New List(Of String)
            TraceImageToolStripMenuItem.Checked = True
            TraceMode = True
        End If
    End Sub
End Class
