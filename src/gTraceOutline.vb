' The program's own outline library: placeholder until issue 8.
Namespace Global.gTraceOutline

    Public Class gTraceOutline

        Public Function StringOutline2Polygon(ByVal outline As String) As Point()
            Throw New NotImplementedException("issue 8: gTraceOutline")
        End Function

    End Class

End Namespace
