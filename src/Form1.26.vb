Partial Public Class Form1

    ' Tracing (issue 8)

    Sub GenerateTraceGCode()
        Throw New NotImplementedException("issue 8: GenerateTraceGCode")
    End Sub

    Function ConvertTo24bpp(ByVal bmp As Bitmap) As Bitmap
        Throw New NotImplementedException("issue 8: ConvertTo24bpp")
    End Function

    ' A click on the picture while Trace Image is on: adds the outline under the cursor to PolygonS.
    Sub TraceClick(ByVal pt As Point)
        Throw New NotImplementedException("issue 8: manual trace click")
    End Sub

End Class
