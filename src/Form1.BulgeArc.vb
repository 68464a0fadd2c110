Partial Public Class Form1

    ''' <summary>
    ''' Lays out the arc of one bulged polyline segment from p1 to p2 for GraphicsPath.AddArc: sets
    ''' rCircle to the square around the centre, startDeg to the angle of p1 and sweepDeg to the signed
    ''' sweep, 4·atan(bulge), positive when clockwise (increasing GDI+ angle). The field bulge tells a
    ''' minor arc from a major one. Returns False when no arc can be drawn, so the caller writes a chord.
    ''' </summary>
    Function DrawArc(ByVal p1 As PointF, ByVal p2 As PointF, ByVal radius As Single, ByVal clockwise As Boolean, ByRef startDeg As Single, ByRef sweepDeg As Single) As Boolean
        If p1.X = -999999 OrElse p1.Y = -999999 OrElse p2.X = -999999 OrElse p2.Y = -999999 Then Return False
        Dim chord As Double = PointDistance(p1, p2)
        If chord = 0 OrElse radius = 0 OrElse Single.IsNaN(radius) OrElse Single.IsInfinity(radius) Then Return False
        Dim theta As Double = Math.Abs(4 * Math.Atan(bulge))
        If Not clockwise Then theta = -theta
        ' The centre lies off the chord midpoint along the chord's left normal, by (L/2)·cot(θ/2).
        Dim h As Double = chord / 2 / Math.Tan(theta / 2)
        Dim cx As Double = (p1.X + p2.X) / 2 - (p2.Y - p1.Y) / chord * h
        Dim cy As Double = (p1.Y + p2.Y) / 2 + (p2.X - p1.X) / chord * h
        rCircle = New RectangleF(CSng(cx - radius), CSng(cy - radius), radius * 2, radius * 2)
        startDeg = CSng(Math.Atan2(p1.Y - cy, p1.X - cx) * 180 / Math.PI)
        sweepDeg = CSng(theta * 180 / Math.PI)
        Return True
    End Function

    Private Sub ImportPLTHPGLToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportPLTHPGLToolStripMenuItem.Click
        ImportPLT()
    End Sub

    ' Mono raises Click for a menu item that has its own submenu but, unlike Windows, does not tick it first
    ' (CheckOnClick), so on Mono these items are ticked on the mouse press, before their Click handlers read it.
    Private Sub CheckOnClickSubmenu_MouseDown(sender As Object, e As MouseEventArgs) Handles DXFOptimizerToolStripMenuItem.MouseDown, OverrideDXFUnitsToolStripMenuItem.MouseDown, UseAbsoluteToolStripMenuItem.MouseDown, VectorFeedRateToolStripMenuItem.MouseDown, CustomSpacingToolStripMenuItem.MouseDown
        If e.Button = MouseButtons.Left AndAlso Type.GetType("Mono.Runtime") IsNot Nothing Then sender.Checked = Not sender.Checked
    End Sub

End Class
