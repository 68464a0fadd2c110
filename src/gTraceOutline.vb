' The program's own outline library: reads the "x,y;x,y;…;" strings that hold traced outlines and hatch
' segments in PolygonS, and finds the outline under a point of a picture for the manual trace.
Imports CsPotrace

Namespace Global.gTraceOutline

    Public Class gTraceOutline

        ' "x,y;x,y;…;" to points. Nothing when the text is not such a list.
        Public Function StringOutline2Polygon(ByVal outline As String) As Point()
            Dim pts As New List(Of Point)
            Dim x, y As Integer
            If outline Is Nothing Then Return Nothing
            For Each p In outline.Split(New Char() {";"c}, StringSplitOptions.RemoveEmptyEntries)
                Dim xy() As String = p.Split(","c)
                If xy.Length <> 2 OrElse Not Integer.TryParse(xy(0), x) OrElse Not Integer.TryParse(xy(1), y) Then Return Nothing
                pts.Add(New Point(x, y))
            Next
            If pts.Count = 0 Then Return Nothing
            Return pts.ToArray
        End Function

        ' The outline under pixel pt of the picture: of the outlines Potrace finds, the innermost one around the
        ' pixel, so a click on a shape gives its outline and a click in a hole the hole's. It comes as
        ' "x,y;…;" closed by repeating its first point, or Nothing when no outline lies around the pixel.
        Public Function TraceOutline(ByVal bmp As Bitmap, ByVal pt As Point) As String
            Dim paths As New List(Of List(Of Curve))
            Dim found As List(Of Curve) = Nothing
            Dim smallestArea As Double = Double.MaxValue
            Dim cx As Double = pt.X + 0.5, cy As Double = pt.Y + 0.5
            Potrace.Clear()
            Potrace.turnpolicy = TurnPolicy.Black
            Potrace.curveoptimizing = False
            Potrace.alphamax = 0
            Potrace.Potrace_Trace(bmp, paths)
            For Each p In paths
                ' Even-odd test of the pixel centre, which never lies on an outline along the pixel borders.
                ' Of the outlines around it, the inner ones enclose less area.
                Dim inside As Boolean = False
                Dim area As Double = 0
                For Each c In p
                    If (c.A.y > cy) <> (c.B.y > cy) AndAlso cx < c.A.x + (cy - c.A.y) * (c.B.x - c.A.x) / (c.B.y - c.A.y) Then inside = Not inside
                    area += c.A.x * c.B.y - c.B.x * c.A.y
                Next
                If inside AndAlso Math.Abs(area) < smallestArea Then
                    found = p
                    smallestArea = Math.Abs(area)
                End If
            Next
            If found Is Nothing Then Return Nothing
            found.Add(found(0))
            Dim outline As String = ""
            For Each c In found
                outline &= c.A.x.ToString("0") & "," & c.A.y.ToString("0") & ";"
            Next
            Return outline
        End Function

    End Class

End Namespace
