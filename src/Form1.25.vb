Partial Public Class Form1

    ' Sketch output (issue 7)

    Sub GenerateSketchGCode()
        Throw New NotImplementedException("issue 7: GenerateSketchGCode")
    End Sub

End Class
