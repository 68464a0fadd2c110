' Stand-in for the CsPotrace tracing library (a C# port of Potrace, not served by any registry), with the
' members ValleRio calls. Potrace_Trace reads the bitmap as black and white (luminance under one half is dark),
' follows the edge of every dark area and of every hole in one along the pixel borders, and appends one closed
' chain of Line curves per edge, in pixel coordinates with Y down. As in Potrace, areas of 2 pixels or less are
' dropped (turdsize 2) and the Black turn policy joins dark pixels that touch only at a corner. Only polygons
' are made, as Potrace makes them with alphamax 0; the smoothing settings are kept but not used.
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices

Namespace Global.CsPotrace

    Public Enum TurnPolicy
        Black
    End Enum

    Public Enum CurveKind
        Line
        Bezier
    End Enum

    Public Structure dPoint
        Public x As Double
        Public y As Double
    End Structure

    Public Class Curve
        Public Kind As CurveKind
        Public A As dPoint
        Public B As dPoint
    End Class

    Public Class Potrace
        Public Shared turnpolicy As TurnPolicy = TurnPolicy.Black
        Public Shared curveoptimizing As Boolean
        Public Shared opttolerance As Double = 0.2
        Public Shared alphamax As Double = 1

        ' Nothing is kept from one trace to the next, so there is nothing to clear.
        Public Shared Sub Clear()
        End Sub

        Public Shared Sub Potrace_Trace(ByVal bm As Bitmap, ByVal result As List(Of List(Of Curve)))
            Dim w As Integer = bm.Width, h As Integer = bm.Height
            Dim argb(w * h - 1) As Integer
            Dim data As BitmapData = bm.LockBits(New Rectangle(0, 0, w, h), ImageLockMode.ReadOnly, PixelFormat.Format32bppArgb)
            For y = 0 To h - 1
                Marshal.Copy(data.Scan0 + y * data.Stride, argb, y * w, w)
            Next
            bm.UnlockBits(data)
            ' ink holds the picture; cur is the working copy, where the inside of each traced edge is inverted so
            ' that holes turn dark and are found next, and pixels inside them turn back.
            Dim ink(w * h - 1) As Boolean
            For i = 0 To argb.Length - 1
                ink(i) = 0.2126 * ((argb(i) >> 16) And 255) + 0.7152 * ((argb(i) >> 8) And 255) + 0.0722 * (argb(i) And 255) < 128
            Next
            Dim cur() As Boolean = CType(ink.Clone(), Boolean())
            Dim dark = Function(px As Integer, py As Integer) px >= 0 AndAlso py >= 0 AndAlso px < w AndAlso py < h AndAlso cur(py * w + px)

            For i = 0 To cur.Length - 1
                If Not cur(i) Then Continue For
                ' Start at the top left corner of the first dark pixel left, heading right with it on the right.
                Dim x0 As Integer = i Mod w, y0 As Integer = i \ w
                Dim x As Integer = x0, y As Integer = y0, dx As Integer = 1, dy As Integer = 0, t As Integer
                Dim pts As New List(Of Point) From {New Point(x0, y0)}
                Do
                    x += dx : y += dy
                    If x = x0 AndAlso y = y0 Then Exit Do
                    ' The pixels ahead on the left and on the right of the heading.
                    Dim l As Boolean = dark(x + (dx + dy - 1) \ 2, y + (dy - dx - 1) \ 2)
                    Dim r As Boolean = dark(x + (dx - dy - 1) \ 2, y + (dy + dx - 1) \ 2)
                    ' Dark only at the corner ahead-left: turn left to join it to a dark area, right to keep a
                    ' hole's pixels apart.
                    If l AndAlso (r OrElse ink(i)) Then
                        t = dx : dx = dy : dy = -t
                    ElseIf Not r Then
                        t = dx : dx = -dy : dy = t
                    Else
                        Continue Do
                    End If
                    pts.Add(New Point(x, y))
                Loop
                ' A hole's edge turns the other way round than a dark area's, as Potrace gives it.
                If Not ink(i) Then pts.Reverse()
                Dim area As Long = 0
                Dim path As New List(Of Curve)
                For j = 0 To pts.Count - 1
                    Dim a As Point = pts(j), b As Point = pts((j + 1) Mod pts.Count)
                    area += CLng(a.X) * b.Y - CLng(b.X) * a.Y
                    path.Add(New Curve With {.Kind = CurveKind.Line, .A = New dPoint With {.x = a.X, .y = a.Y}, .B = New dPoint With {.x = b.X, .y = b.Y}})
                    ' Each vertical edge inverts its row between the edge and the start column.
                    For row = Math.Min(a.Y, b.Y) To Math.Max(a.Y, b.Y) - 1
                        For col = Math.Min(a.X, x0) To Math.Max(a.X, x0) - 1
                            cur(row * w + col) = Not cur(row * w + col)
                        Next
                    Next
                Next
                If Math.Abs(area) > 4 Then result.Add(path)
            Next
        End Sub
    End Class

End Namespace
