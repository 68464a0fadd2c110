Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices

Partial Public Class Form1

    ''' <summary>
    ''' Loads a picture (the shipped sample when loadsamples is 1, otherwise the one picked in the dialog; a
    ''' cancelled dialog changes nothing), leaves vector, sketch and trace mode, and builds the grey original
    ''' and the adjusted picture at one pixel per scan line in the current mode.
    ''' </summary>
    Sub OpenImage()
        Dim previousName As String = OpenFileDialog1.FileName
        If loadsamples = 1 Then
            loadsamples = 0
            OpenFileDialog1.FileName = Path.Combine(Application.StartupPath, "resources", "Greyscale.png")
        Else
            OpenFileDialog1.Filter = "Image files|*.jpg;*.bmp|All files (*.*)|*.*"
            OpenFileDialog1.FileName = ""
            If OpenFileDialog1.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                OpenFileDialog1.FileName = previousName
                Exit Sub
            End If
        End If
        Try
            ' A copy, so the file is not kept open while the picture is in use.
            Using b As New Bitmap(OpenFileDialog1.FileName)
                LoadedImage = New Bitmap(b)
            End Using
        Catch ex As Exception
            OpenFileDialog1.FileName = previousName
            MessageBox.Show("Invalid format.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
        VectorMode = False
        SketchMode = False
        TraceMode = False
        ImageTraced = False
        matchdxf2sketch = False
        TraceImageToolStripMenuItem.Checked = False
        PBOriginal.BackgroundImage = Nothing
        If FileLines IsNot Nothing Then FileLines.Clear()
        LinesGenerated = False

        OriginalImage = imgGrayscale(LoadedImage)
        AdjustedImage = New Bitmap(OriginalImage)
        OutputW = LoadedImage.Width * Resolution
        OutputH = LoadedImage.Height * Resolution
        origow = OutputW
        origoh = OutputH
        DefaultAspect = LoadedImage.Width / LoadedImage.Height
        bvalue = 0
        cvalue = 0
        gvalue = 100
        iInverted = False
        iRotated = False
        ' imagesized applies the current mode, sets the labels and shows the picture.
        imagesized()
        ToolStripStatusLabel.Text = "Ready"
    End Sub

    ''' <summary>
    ''' Draws again what the current mode shows, at the current zoom, and refreshes the overlay labels. It
    ''' generates nothing.
    ''' </summary>
    Sub UpdateImage()
        For Each l As Label In {ImageLabel, OutputLabel, FLabel, PLabel, OLabel}
            l.Visible = OverlayDetailsToolStripMenuItem.Checked
        Next
        FLabel.Text = FeedRate.ToString & vbNewLine & FeedRate3.ToString
        PLabel.Text = LaserMin.ToString & vbNewLine & LaserMax.ToString
        OLabel.Text = Resolution.ToString
        If SketchMode Then
            gRedraw()
        ElseIf VectorMode Then
            drawDXF()
        Else
            ' The traced result is shown only outside trace mode, as on MouseUp.
            Dim img As Bitmap = AdjustedImage
            If ImageTraced AndAlso Not TraceMode Then img = TracedImage
            If img Is Nothing Then Exit Sub
            OutputLabel.Text = OutputW.ToString("0.0") + "mm X " + OutputH.ToString("0.0") + "mm"
            ImageLabel.Text = OriginalImage.Width & "px X " & OriginalImage.Height & "px  (" & Path.GetFileNameWithoutExtension(OpenFileDialog1.FileName) & ")"
            PBOriginal.Image = img
            ' AutoZoom fits the picture to the panel keeping its aspect, and the trace layer behind it is
            ' scaled alike; otherwise it is shown 1:1 and the panel scrolls. The border takes 2 pixels.
            If AutoZoomToolStripMenuItem1.Checked Then
                Dim s As Double = Math.Min((Panel1.Width - 2) / img.Width, (Panel1.Height - 2) / img.Height)
                PBOriginal.SizeMode = PictureBoxSizeMode.Zoom
                PBOriginal.BackgroundImageLayout = ImageLayout.Zoom
                PBOriginal.Size = New Size(CInt(img.Width * s) + 2, CInt(img.Height * s) + 2)
            Else
                PBOriginal.SizeMode = PictureBoxSizeMode.Normal
                PBOriginal.BackgroundImageLayout = ImageLayout.None
                PBOriginal.Size = New Size(img.Width + 2, img.Height + 2)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The pixels of a 32-bit bitmap, 4 bytes each (B, G, R, A, row after row with no padding); imgSetBytes
    ''' puts them back. The image functions below work on a copy's pixels, so the source is untouched: the
    ''' pixels are worked here because libgdiplus wraps colour-matrix results below 0 around to white instead
    ''' of clipping them.
    ''' </summary>
    Private Function imgGetBytes(ByVal bmp As Bitmap) As Byte()
        Dim data As BitmapData = bmp.LockBits(New Rectangle(0, 0, bmp.Width, bmp.Height), ImageLockMode.ReadOnly, PixelFormat.Format32bppArgb)
        Dim px(data.Stride * bmp.Height - 1) As Byte
        Marshal.Copy(data.Scan0, px, 0, px.Length)
        bmp.UnlockBits(data)
        Return px
    End Function

    Private Sub imgSetBytes(ByVal bmp As Bitmap, ByVal px As Byte())
        Dim data As BitmapData = bmp.LockBits(New Rectangle(0, 0, bmp.Width, bmp.Height), ImageLockMode.ReadWrite, PixelFormat.Format32bppArgb)
        Marshal.Copy(px, 0, data.Scan0, px.Length)
        bmp.UnlockBits(data)
    End Sub

    ''' <summary>
    ''' Maps each colour channel through a table of 256 levels; alpha is kept.
    ''' </summary>
    Private Function imgLevels(ByVal img As Bitmap, ByVal lut As Byte()) As Bitmap
        Dim result As New Bitmap(img)
        Dim px() As Byte = imgGetBytes(result)
        For i As Integer = 0 To px.Length - 1
            If i Mod 4 <> 3 Then px(i) = lut(px(i))
        Next
        imgSetBytes(result, px)
        Return result
    End Function

    ''' <summary>
    ''' Brightness (-127..127) shifts every level by brightness, contrast (-127..127) scales about mid grey by
    ''' (127 + contrast)/127, then gamma (hundredths, 50..200) above 1 lightens the mid tones. Levels are
    ''' clipped to 0..255; (0, 0, 100) gives an identical copy.
    ''' </summary>
    Function imgBalance(ByVal img As Bitmap, ByVal brightness As Integer, ByVal contrast As Integer, ByVal gamma As Integer) As Bitmap
        Dim lut(255) As Byte
        For i As Integer = 0 To 255
            Dim v As Double = Math.Min(Math.Max((i / 255 - 0.5) * (127 + contrast) / 127 + 0.5 + brightness / 255, 0), 1)
            lut(i) = CByte(255 * v ^ (100 / gamma))
        Next
        Return imgLevels(img, lut)
    End Function

    ''' <summary>
    ''' Luminance grey, 0.299 R + 0.587 G + 0.114 B in every channel; alpha is kept (A = 0 is blank).
    ''' </summary>
    Function imgGrayscale(ByVal img As Bitmap) As Bitmap
        Dim result As New Bitmap(img)
        Dim px() As Byte = imgGetBytes(result)
        For i As Integer = 0 To px.Length - 1 Step 4
            Dim v As Byte = CByte(0.114 * px(i) + 0.587 * px(i + 1) + 0.299 * px(i + 2))
            px(i) = v : px(i + 1) = v : px(i + 2) = v
        Next
        imgSetBytes(result, px)
        Return result
    End Function

    ''' <summary>
    ''' Floyd-Steinberg error diffusion of the grey (red) level to pure black or white, white from Threshold
    ''' up; each pixel's error passes 7/16 right and 3/16, 5/16, 1/16 to the row below. Alpha is kept.
    ''' </summary>
    Function imgDither(ByVal img As Bitmap) As Bitmap
        Dim w As Integer = img.Width, n As Integer = img.Width * img.Height
        Dim result As New Bitmap(img)
        Dim px() As Byte = imgGetBytes(result)
        Dim v(n - 1) As Single
        For i As Integer = 0 To n - 1
            v(i) = px(i * 4 + 2)
        Next
        For i As Integer = 0 To n - 1
            Dim x As Integer = i Mod w
            Dim o As Byte = 0
            If v(i) >= Threshold * 255 Then o = 255
            Dim e As Single = v(i) - o
            px(i * 4) = o : px(i * 4 + 1) = o : px(i * 4 + 2) = o
            If x < w - 1 Then v(i + 1) += e * 7 / 16
            If i + w < n Then
                If x > 0 Then v(i + w - 1) += e * 3 / 16
                v(i + w) += e * 5 / 16
                If x < w - 1 Then v(i + w + 1) += e / 16
            End If
        Next
        imgSetBytes(result, px)
        Return result
    End Function

    ''' <summary>
    ''' Dithered mode, the sibling of greyscale(). The persisted mode is 0, as for black-and-white ("BW or BW
    ''' dither" when the settings are loaded).
    ''' </summary>
    Sub dither()
        If TraceMode Then Exit Sub

        ImageTraced = False
        LinesGenerated = False
        BW1bitToolStripMenuItem.Checked = False
        DitheredToolStripMenuItem.Checked = True
        GrayscaleToolStripMenuItem.Checked = False
        ToolStripButton3.Checked = False
        ToolStripButton4.Checked = True
        ToolStripButton5.Checked = False
        My.Settings.setmode = 0
        If AdjustedImage Is Nothing Then Exit Sub

        adjustimage()
    End Sub

    ''' <summary>
    ''' Maps a pixel darkness 0..255 linearly onto lmin..lmax; 0 gives exactly lmin and 255 exactly lmax.
    ''' </summary>
    Function interpolate(ByVal value As Integer, ByVal lmin As Integer, ByVal lmax As Integer) As Integer
        Return lmin + CInt(value * (lmax - lmin) / 255)
    End Function

    ''' <summary>
    ''' Inverts the colours of OriginalImage and AdjustedImage; iInverted is left as it is. Inverting the
    ''' original too keeps the inversion through every later adjustimage.
    ''' </summary>
    Sub invertnow()
        Dim lut(255) As Byte
        For i As Integer = 0 To 255
            lut(i) = CByte(255 - i)
        Next
        OriginalImage = imgLevels(OriginalImage, lut)
        AdjustedImage = imgLevels(AdjustedImage, lut)
    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        OpenImage()
    End Sub

    Private Sub DitheredToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DitheredToolStripMenuItem.Click, ToolStripButton4.Click
        dither()
    End Sub

    Private Sub AdjustmentsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AdjustmentsToolStripMenuItem.Click, AdjustImageToolStripMenuItem.Click
        If TraceMode Or AdjustedImage Is Nothing Then Exit Sub

        ' The sliders adjust the picture live through adjustimage, which dithers in Dithered mode.
        Form2.Text = "Adjust Image"
        Form2.ShowDialog(Me)
        LinesGenerated = False
    End Sub

    ''' <summary>
    ''' Turns or mirrors the loaded picture and builds the output again. A quarter turn swaps the output
    ''' width and height.
    ''' </summary>
    Private Sub imgRotateFlip(ByVal rf As RotateFlipType)
        If TraceMode Or AdjustedImage Is Nothing Then Exit Sub
        If rf = RotateFlipType.Rotate90FlipNone Or rf = RotateFlipType.Rotate270FlipNone Then
            LoadedImage.RotateFlip(rf)
            Dim w As Double = OutputW
            OutputW = OutputH
            OutputH = w
            DefaultAspect = 1 / DefaultAspect
            iRotated = Not iRotated
        Else
            ' libgdiplus ignores a flip that comes with no turn, so the mirror is made as a transpose
            ' (Rotate90FlipX) followed by a quarter turn.
            LoadedImage.RotateFlip(RotateFlipType.Rotate90FlipX)
            If rf = RotateFlipType.RotateNoneFlipX Then
                LoadedImage.RotateFlip(RotateFlipType.Rotate90FlipNone)
            Else
                LoadedImage.RotateFlip(RotateFlipType.Rotate270FlipNone)
            End If
        End If
        imagesized()
    End Sub

    Private Sub RotateCWToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RotateCWToolStripMenuItem.Click, RotateCWToolStripMenuItem1.Click
        If VectorMode Then DXFRotateCW() Else imgRotateFlip(RotateFlipType.Rotate90FlipNone)
    End Sub

    Private Sub RotateCCWToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RotateCCWToolStripMenuItem.Click, RotateCCWToolStripMenuItem1.Click
        If VectorMode Then DXFRotateCCW() Else imgRotateFlip(RotateFlipType.Rotate270FlipNone)
    End Sub

    ' Horizontal mirrors left and right, vertical top and bottom. DXFFlipV is the one that mirrors X.
    Private Sub FlipHToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FlipHToolStripMenuItem.Click, FlipHToolStripMenuItem1.Click
        If VectorMode Then DXFFlipV() Else imgRotateFlip(RotateFlipType.RotateNoneFlipX)
    End Sub

    Private Sub FlipVerticalToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FlipVerticalToolStripMenuItem.Click, FlipVToolStripMenuItem.Click
        If VectorMode Then DXFFlipH() Else imgRotateFlip(RotateFlipType.RotateNoneFlipY)
    End Sub

    Private Sub InvertToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InvertToolStripMenuItem.Click, InvertToolStripMenuItem1.Click
        If TraceMode Or AdjustedImage Is Nothing Then Exit Sub
        iInverted = Not iInverted
        imagesized()
    End Sub

    ' From the menu or the toolbar, AutoZoom and Overlay Details do as the Z and I keys do.
    Private Sub AutoZoomToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles AutoZoomToolStripMenuItem1.Click, ToolStripButton9.Click
        Form1_KeyPress(Me, New KeyPressEventArgs("Z"c))
    End Sub

    Private Sub OverlayDetailsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OverlayDetailsToolStripMenuItem.Click, ToolStripButton10.Click
        Form1_KeyPress(Me, New KeyPressEventArgs("I"c))
    End Sub

    ''' <summary>
    ''' Panel1 is not anchored, so it follows the window here, out to the right edge and down to the status
    ''' strip (852 x 555 gives 849 x 453 as designed, and it holds when the form is scaled to its font); then
    ''' the view is drawn again.
    ''' </summary>
    Private Sub Form1_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        If Me.WindowState = FormWindowState.Minimized Then Exit Sub
        Panel1.Size = New Size(ClientSize.Width - Panel1.Left, StatusStrip1.Top - Panel1.Top)
        UpdateImage()
    End Sub

    Private Sub ExitToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Drops the picture, the drawing, the sketch and the generated lines, and returns every mode to its
    ''' start, with the main toolbar back as on leaving the sketch.
    ''' </summary>
    Private Sub ClearToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ClearToolStripMenuItem.Click
        LoadedImage = Nothing
        OriginalImage = Nothing
        AdjustedImage = Nothing
        TracedImage = Nothing
        PBOriginal.Image = Nothing
        PBOriginal.BackgroundImage = Nothing
        VectorMode = False
        SketchMode = False
        SketchPlus = False
        TraceMode = False
        ImageTraced = False
        matchdxf2sketch = False
        TraceImageToolStripMenuItem.Checked = False
        If DXFPoints IsNot Nothing Then DXFPoints.Clear()
        If FileLines IsNot Nothing Then FileLines.Clear()
        ' The sketch goes back to one empty preview record in slot 0, with no outlines.
        ResetSketch()
        LinesGenerated = False
        GCodeSaved = False
        ImageLabel.Text = ""
        OutputLabel.Text = ""
        ToolStrip1.Visible = True
        MenuStrip1.Enabled = True
        ToolStrip2.Visible = False
        ToolStrip3.Visible = False
        ToolStripStatusLabel.Text = "Ready"
    End Sub

End Class
