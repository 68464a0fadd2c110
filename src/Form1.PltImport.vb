' Imports a pen-plotter file (PU, PD, SP and IN commands) into the form's vector state.
' ReadPLTFile first clears any loaded image, sketch and point data. It reads the file named in
' OpenFileDialog1 and makes a first pass over the pen moves to find the x and y bounds and the
' offset. A second pass turns each PD into one segment string in DXFPoints, running from the
' previous pen position to the new one and scaled by 1/40, with a value chosen by the latest SP.
' Afterwards OptimizeDXF may run, and then drawDXF and DXF2GCode.
Imports System.IO
Imports System.Drawing.Imaging
Imports System.IO.Ports
Imports System.Runtime.InteropServices
Imports System.Math
Imports System.Drawing.Point
Imports FTChipIDNet
Imports System.Management

Partial Public Class Form1
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Each line is read as a two-letter command followed by a single coordinate pair; any further
    ''' pairs on the same line are ignored.
    ''' </summary>
    Private Sub ReadPLTFile()
        Dim fileReader() As String
        Dim startpointx, startpointy As Single
        Dim endpointx, endpointy As Single
        Dim xoffset As Single
        Dim yoffset As Single
        Dim speed As Integer
        Dim imported As Boolean
        Dim plotcommand As String


        Try
            ' Clears the previous raster import so that only the vector data from this file
            ' remains.
            PBOriginal.BackgroundImage = Nothing
            If FileLines Is Nothing Then
            Else
                FileLines.Clear()
            End If


            If LoadedImage Is Nothing Then
            Else
                LoadedImage = Nothing
                OriginalImage = Nothing
                AdjustedImage = Nothing
            End If
            If PBOriginal Is Nothing Then
            Else
                PBOriginal.Image = Nothing

            End If
            LinesGenerated = False

            ' Switches the form into vector mode, and sets matchdxf2sketch only later, for
            ' template files.
            VectorMode = True

            SketchMode = False
            matchdxf2sketch = False

            If DXFPoints Is Nothing Then
            Else
                DXFPoints.Clear()
            End If


            ' If the file cannot be read, control falls to the outer catch, which reports "Invalid
            ' format."
            fileReader = System.IO.File.ReadAllLines(OpenFileDialog1.FileName)
            ' The bounds start at extreme opposite values so that the first coordinate read
            ' replaces them.
            maxx = -999999
            maxy = -999999
            minx = 999999
            miny = 999999

            imported = False

            ' xoffset and yoffset fall to the smallest x and y seen, so after pass one they equal
            ' minx and miny in raw units.
            startpointx = 9999999
            startpointy = 9999999
            xoffset = 9999999
            yoffset = 9999999
            speed = 0

            Dim prevendpointx As Single
            Dim prevendpointy As Single
            prevendpointx = -9999999
            prevendpointy = -9999999

            endpointx = -9999999
            endpointy = -9999999

            DXFPoints = New List(Of String)
            Dim value As Integer
            value = 0

            Try
                For index = 0 To fileReader.Count - 1
                    Try
                        plotcommand = Strings.Left(fileReader(index), 2)
                        ' Lines whose text after the command is under two characters are skipped.
                        ' For example, "IN;" leaves 1 character and "PU;" leaves 1.
                        If Len(fileReader(index)) - 2 > 1 Then
                            Dim fileReaderValue As String
                            fileReaderValue = Strings.Right(fileReader(index), Len(fileReader(index)) - 2)
                            ' Strips one trailing semicolon, so "PD100,200;" yields "100,200".
                            If Strings.Right(fileReaderValue, 1) = ";" Then
                                fileReaderValue = Strings.Left(fileReaderValue, Len(fileReaderValue) - 1)
                            End If

                            If (plotcommand = "PU") Or (plotcommand = "PD") Then
                                ' Space-separated pairs are tried first. For "100,200" there is no
                                ' space, so index 1 is out of range and the catch splits on commas
                                ' instead.
                                Try
                                    startpointx = CType(fileReaderValue.Split(" ")(0), Single)
                                    startpointy = CType(fileReaderValue.Split(" ")(1), Single)
                                Catch ex As Exception
                                    startpointx = CType(fileReaderValue.Split(",")(0), Single)
                                    startpointy = CType(fileReaderValue.Split(",")(1), Single)
                                End Try

                                If startpointx < xoffset Then
                                    xoffset = startpointx
                                End If

                                If startpointy < yoffset Then
                                    yoffset = startpointy
                                End If

                                If startpointx < minx Then
                                    minx = startpointx
                                End If
                                If startpointx > maxx Then
                                    maxx = startpointx
                                End If
                                If startpointy < miny Then
                                    miny = startpointy
                                End If

                                If startpointy > maxy Then
                                    maxy = startpointy
                                End If
                            End If
                        End If

                    Catch ex As Exception
                        ' A bad line shows its own message box and the loop continues, so several
                        ' bad lines give several boxes.
                        MessageBox.Show("Non-fatal error during pre-processing", "PLT Import", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End Try
                Next

            Catch ex As Exception
                MessageBox.Show("Pre-processing failed. Import cancelled.", "PLT Import", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End Try

            ' If either minimum is negative, or relocation applies (never to a sketch template,
            ' whose drawing keeps its place on the sketch), both axes are shifted so the
            ' smallest x and y become 0. The bounds are then scaled like every point. For example,
            ' minx -400 gives xoffset 400, and maxx 3600 becomes (3600+400)/40 = 100.
            If xoffset < 0 Or yoffset < 0 Then
                xoffset = -xoffset
                yoffset = -yoffset

                maxx = (maxx + xoffset) / 40
                maxy = (maxy + yoffset) / 40
                minx = (minx + xoffset) / 40
                miny = (miny + yoffset) / 40

            ElseIf RelocateOriginToolStripMenuItem.Checked = True AndAlso Strings.Left(fileReader(0), 17) <> "ValleRio Template" Then

                xoffset = -xoffset
                yoffset = -yoffset

                maxx = (maxx + xoffset) / 40
                maxy = (maxy + yoffset) / 40
                minx = (minx + xoffset) / 40
                miny = (miny + yoffset) / 40

            Else
                ' With no shift the raw bounds are only scaled. For example, maxx 4000 becomes
                ' 100.
                xoffset = 0
                yoffset = 0

                maxx /= 40
                maxy /= 40
                minx /= 40
                miny /= 40

            End If


            dxfstartline = 0

            ' For a template file, matchdxf2sketch is set and the second pass starts at the "IN;"
            ' line, skipping the header lines before it. The first pass still scanned them. If no
            ' "IN;" line exists, the index runs past the end and the outer catch reports "Invalid
            ' format."
            If Strings.Left(fileReader(0), 17) = "ValleRio Template" Then
                matchdxf2sketch = True

                While fileReader(dxfstartline) <> "IN;"
                    dxfstartline += 1

                End While
            End If

            For index = dxfstartline To fileReader.Count - 1
                Try
                    plotcommand = Strings.Left(fileReader(index), 2)

                    If Len(fileReader(index)) - 2 > 1 Then
                        Dim fileReaderValue As String
                        fileReaderValue = Strings.Right(fileReader(index), Len(fileReader(index)) - 2)
                        If Strings.Right(fileReaderValue, 1) = ";" Then
                            fileReaderValue = Strings.Left(fileReaderValue, Len(fileReaderValue) - 1)
                        End If

                        ' Maps the SP pen number to the value stored as the fifth field of each
                        ' segment. Pens 1 and 8, and any pen not listed, give 7; pen 5 gives 30.
                        ' The value holds until the next SP, and before any SP it is 0.
                        If plotcommand = "SP" Then
                            If Val(fileReaderValue) = 1 Then
                                value = 7
                            ElseIf Val(fileReaderValue) = 2 Then
                                value = 5
                            ElseIf Val(fileReaderValue) = 3 Then
                                value = 1
                            ElseIf Val(fileReaderValue) = 4 Then
                                value = 3
                            ElseIf Val(fileReaderValue) = 5 Then
                                value = 30
                            ElseIf Val(fileReaderValue) = 6 Then
                                value = 2
                            ElseIf Val(fileReaderValue) = 7 Then
                                value = 4
                            ElseIf Val(fileReaderValue) = 8 Then
                                value = 7
                            Else
                                value = 7
                            End If

                        ElseIf plotcommand = "PU" Then
                            Try
                                startpointx = CType(fileReaderValue.Split(" ")(0), Single)
                                startpointy = CType(fileReaderValue.Split(" ")(1), Single)

                            Catch ex As Exception
                                startpointx = CType(fileReaderValue.Split(",")(0), Single)
                                startpointy = CType(fileReaderValue.Split(",")(1), Single)
                            End Try

                            'preparo per il prossimo comando
                            prevendpointx = (startpointx + xoffset) / 40
                            prevendpointy = (startpointy + yoffset) / 40



                        ElseIf plotcommand = "PD" Then
                            Try
                                startpointx = CType(fileReaderValue.Split(" ")(0), Single)
                                startpointy = CType(fileReaderValue.Split(" ")(1), Single)
                            Catch ex As Exception
                                startpointx = CType(fileReaderValue.Split(",")(0), Single)
                                startpointy = CType(fileReaderValue.Split(",")(1), Single)
                            End Try

                            ' Applies the same shift and scale as the bounds. For example, x 1000
                            ' with xoffset 400 gives 35.
                            endpointx = (startpointx + xoffset) / 40
                            endpointy = (startpointy + yoffset) / 40

                            ' Stores "x1,y1,x2,y2,value" with two decimals, for example
                            ' "10.00,5.00,35.00,5.00,7". The start point is wherever the last PU
                            ' or PD left the pen.
                            DXFPoints.Add(prevendpointx.ToString("0.00") & "," & prevendpointy.ToString("0.00") & "," & endpointx.ToString("0.00") & "," & endpointy.ToString("0.00") & "," & value.ToString)

                            'preparo per il prossimo comando
                            prevendpointx = endpointx
                            ' Because the end point becomes the next start, consecutive PD lines
                            ' form a connected polyline, while a PU breaks the chain without
                            ' adding a segment.
                            prevendpointy = endpointy

                        End If

                    End If
                Catch ex As Exception
                    MessageBox.Show("Non-fatal error during import", "PLT Import", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Try

            Next


            ' The optimizer runs only when its menu item is checked, and it works on the complete
            ' DXFPoints list before anything is drawn.
            If DXFOptimizerToolStripMenuItem.Checked = True Then OptimizeDXF()

            ' drawDXF and DXF2GCode are called only once DXFPoints and the scaled bounds are fully
            ' built.
            drawDXF()
            DXF2GCode()

        Catch ex As Exception
            ' Any failure outside the per-line catches ends the import with this single error
            ' message.
            MessageBox.Show("Invalid format.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

End Class
