' Stand-in for the CsPotrace tracing library (not served by any registry). Placeholder until issue 8.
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

        Public Shared Sub Clear()
        End Sub

        Public Shared Sub Potrace_Trace(ByVal bm As Bitmap, ByVal result As List(Of List(Of Curve)))
            Throw New NotImplementedException("issue 8: CsPotrace tracing")
        End Sub
    End Class

End Namespace
