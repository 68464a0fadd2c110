Partial Public Class Form1

    ' Vector jobs (issue 5)

    Function DrawArc(ByVal p1 As PointF, ByVal p2 As PointF, ByVal radius As Single, ByVal clockwise As Boolean, ByRef startDeg As Single, ByRef sweepDeg As Single) As Boolean
        Throw New NotImplementedException("issue 5: DrawArc")
    End Function

End Class
