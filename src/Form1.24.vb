Partial Public Class Form1

    ' Sketch canvas (issue 6)

    Sub PrepareSketch()
        Throw New NotImplementedException("issue 6: PrepareSketch")
    End Sub

    Sub gRedraw()
        Throw New NotImplementedException("issue 6: gRedraw")
    End Sub

    Sub ChangeShapeDef()
        Throw New NotImplementedException("issue 6: ChangeShapeDef")
    End Sub

    Sub DrawTextOnSegment(ByVal gr As Graphics, ByVal brush As Brush, ByVal font As Font, ByVal txt As String, ByRef cnt As Integer, ByRef p1 As PointF, ByVal p2 As PointF, ByVal above As Boolean, ByVal cw As Boolean, ByVal filled As Boolean)
        Throw New NotImplementedException("issue 6: DrawTextOnSegment")
    End Sub

End Class
