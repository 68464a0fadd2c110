Partial Public Class Form1

    ' Image jobs (issue 3)

    Sub OpenImage()
        Throw New NotImplementedException("issue 3: OpenImage")
    End Sub

    Sub UpdateImage()
        Throw New NotImplementedException("issue 3: UpdateImage")
    End Sub

    Function imgBalance(ByVal img As Bitmap, ByVal bvalue As Integer, ByVal cvalue As Integer, ByVal gvalue As Integer) As Bitmap
        Throw New NotImplementedException("issue 3: imgBalance")
    End Function

    Function imgGrayscale(ByVal img As Bitmap) As Bitmap
        Throw New NotImplementedException("issue 3: imgGrayscale")
    End Function

    Function imgDither(ByVal img As Bitmap) As Bitmap
        Throw New NotImplementedException("issue 3: imgDither")
    End Function

    Sub dither()
        Throw New NotImplementedException("issue 3: dither")
    End Sub

    Function interpolate(ByVal value As Integer, ByVal lmin As Integer, ByVal lmax As Integer) As Integer
        Throw New NotImplementedException("issue 3: interpolate")
    End Function

    Sub invertnow()
        Throw New NotImplementedException("issue 3: invertnow")
    End Sub

End Class
