' Previews the G-code lines held by Form3 as a scaled picture on the GCodeDisplay picture box,
' shading each burn move by its power, feed or Z word. GCodeExtents must run before DrawGCode: it
' scans the lines for the X and Y bounds, the largest S value and the spread of F values, and
' DrawGCode uses those shared fields to scale, flip and shade. Both passes carry X, Y and the
' shading word forward, so a line that omits a word keeps the previous value. Key presses set
' display options, then recompute and redraw. Step mode makes DrawGCode pause between lines until
' StepTimer ticks, pumping events while it waits.
Imports System.Drawing.Drawing2D

Public Class Form4
    ''' <summary>
    ''' The *loc fields hold the index of a word's letter in the current line, or -1 when the line
    ''' lacks it; g92 counts G92 lines during a draw pass.
    ''' </summary>
    Dim xloc, yloc, mloc, sloc, floc, g92 As Integer
    ''' <summary>
    ''' Extents in G-code units, set by GCodeExtents; the frame box widens them when showframe is
    ''' on.
    ''' </summary>
    Dim xmin, xmax, ymin, ymax As Single
    Dim smin As Single = 0
    Dim smax As Single = 255
    ''' <summary>
    ''' fmin and fmax come only from positive F values and give the range for feed shading.
    ''' </summary>
    Dim fmin, fmax As Single
    ''' <summary>
    ''' xsize and ysize are the extents plus one, rounded to whole units; aspect is their ratio and
    ''' sets the window shape.
    ''' </summary>
    Dim xsize, ysize As Integer
    Dim aspect As Single
    Dim xval, yval, pxval, pyval As Single
    ''' <summary>
    ''' These are Integer, so each scaled power value is rounded when it is stored.
    ''' </summary>
    Dim mval, sval, fval, pmval, psval, pfval As Integer
    ''' <summary>
    ''' Holds every explicit F value; the count of distinct values decides whether feed drives the
    ''' shading.
    ''' </summary>
    Dim fvallist As New List(Of Integer)

    Dim fvalcount As Integer
    Dim stmp As String
    ''' <summary>
    ''' Stays False while DrawGCode waits at a step; any handler that sets it ends the wait.
    ''' </summary>
    Dim stepreleased As Boolean
    ''' <summary>
    ''' Counts lines since the last pause at speeds 3 and 4, where pauses come only every 4 or 10
    ''' lines.
    ''' </summary>
    Dim skipcount As Integer
    Dim stepmode As Boolean
    ''' <summary>
    ''' Ranges from 1 to 4 and is set by the Q key together with StepTimer's interval.
    ''' </summary>
    Dim stepspeed As Integer = 2
    ''' <summary>
    ''' Form4_KeyDown keeps the three line modes exclusive; with all three off, every burn move is
    ''' drawn in the yellow-to-blue gradient, including zero-power moves.
    ''' </summary>
    Dim nolaserline As Boolean = True
    Dim showframe As Boolean = False
    Dim showorigin As Boolean = True
    Dim darklaserline As Boolean
    Dim rainbowlaserline As Boolean
    ''' <summary>
    ''' Pen width is in G-code units, so it scales with the picture; 0 draws the thinnest line.
    ''' </summary>
    Dim laserwidth As Integer
    Dim showdims As Boolean = True
    ''' <summary>
    ''' DrawGCode does nothing until Form4_Shown sets this, so resizes during Load only lay out the
    ''' window.
    ''' </summary>
    Dim gcodedisplayed As Boolean = False

    ''' <summary>
    ''' Reads the number starting at the 0-based index startpos, counting only digits and points;
    ''' the first other character ends it. For "G1X12.5Y3" with startpos 4, it counts 1, 2, . and 5,
    ''' stops at Y and returns 12.5. A number that runs to the end of the line is read after the
    ''' loop.
    ''' </summary>
    Private Function getvalue(ByVal stmp As String, ByVal startpos As Integer) As Single
        Dim numlen As Integer = 0
        getvalue = 0.0
        For i As Integer = startpos To Len(stmp) - 1
            ' Char.IsDigit takes a 0-based index and GetChar a 1-based one, so both test the same
            ' character.
            If Char.IsDigit(stmp, i) Or GetChar(stmp, i + 1) = "." Then
                numlen = numlen + 1
            Else
                ' Mid is 1-based, hence startpos + 1.
                getvalue = Val(Mid(stmp, startpos + 1, numlen))
                Exit Function
            End If
        Next
        If numlen > 0 Then
            getvalue = Val(Mid(stmp, startpos + 1, numlen))
        Else
            Exit Function
        End If
    End Function

    Private Sub Form4_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Returns focus to Form3, which holds the preview lines.
        Form3.Focus()
        Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub Form4_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Setting stepreleased ends the wait loop in DrawGCode so playback stops when the form closes.
        stepmode = False
        StepTimer.Stop()
        stepreleased = True
    End Sub

    ''' <summary>
    ''' The mode checks run in this order on every key, so the line mode toggled last clears the
    ''' other two. Keys 0, 1 and 2 set the pen width; D, F and G toggle the dimensions, the frame
    ''' and the origin marker.
    ''' </summary>
    Private Sub Form4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        'Stop Laser Line
        If e.KeyCode = Keys.D0 Then laserwidth = 0
        If e.KeyCode = Keys.D1 Then laserwidth = 1
        If e.KeyCode = Keys.D2 Then laserwidth = 2
        If e.KeyCode = Keys.O Then nolaserline = Not nolaserline
        If nolaserline Then
            darklaserline = False
            rainbowlaserline = False
        End If
        If e.KeyCode = Keys.D Then showdims = Not showdims

        ' Dark Laser Line
        If e.KeyCode = Keys.B Then darklaserline = Not darklaserline
        If darklaserline Then
            nolaserline = False
            rainbowlaserline = False
        End If

        'Rainbow Laser Line
        If e.KeyCode = Keys.R Then rainbowlaserline = Not rainbowlaserline
        If e.KeyCode = Keys.F Then showframe = Not showframe
        If e.KeyCode = Keys.G Then showorigin = Not showorigin
        If rainbowlaserline Then
            nolaserline = False
            darklaserline = False
        End If
        'Speed
        If e.KeyCode = Keys.Q Then
            If StepTimer.Interval = 50 Then
                StepTimer.Interval = 10
                stepspeed = 2
            ElseIf StepTimer.Interval = 10 Then
                skipcount = 0
                StepTimer.Interval = 2
                stepspeed = 3
            ElseIf StepTimer.Interval = 2 Then
                skipcount = 0
                StepTimer.Interval = 1
                stepspeed = 4
            Else
                StepTimer.Interval = 50
                stepspeed = 1
            End If
            Label2.Text = "Speed: " & stepspeed
            Exit Sub
        End If
        'Single step mode
        If e.KeyCode = Keys.S Then
            stepmode = Not stepmode
            Label2.Visible = stepmode
        End If

        ' Every key except Q recomputes the extents, since F changes whether the frame widens
        ' them, and then redraws.
        GCodeExtents()

        DrawGCode()

    End Sub

    Private Sub Form4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
    End Sub

    Private Sub Form4_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Extents come first because the window size follows aspect; the 50 and 28 roughly match
        ' the 49 and 27 by which the display is kept smaller than the window.
        GCodeExtents()
        laserwidth = 0
        ' A wide path keeps the width and sets the height, and a tall one keeps the height. A
        ' width of 600 with aspect 2 gives a height of 350.
        If Me.WindowState = FormWindowState.Normal Then
            If aspect >= 1 Then
                Me.Height = Me.Width / aspect + 50
            Else
                Me.Width = Me.Height * aspect + 28
            End If
        End If
        GCodeDisplay.Width = Me.Width - 27
        GCodeDisplay.Height = Me.Height - 49
        Me.Refresh()
    End Sub

    Private Sub Form4_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd

    End Sub

    Private Sub Form4_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        gcodedisplayed = True
        DrawGCode()
    End Sub

    Private Sub Form4_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        ' Minimized sizes are skipped, so the display keeps its last size.
        If Me.WindowState = FormWindowState.Normal Or Me.WindowState = FormWindowState.Maximized Then
            GCodeDisplay.Width = Me.Width - 27
            GCodeDisplay.Height = Me.Height - 49
        End If
        GCodeExtents()
        DrawGCode()
    End Sub

    Private Sub GCodeDisplay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GCodeDisplay.Click
        ' Reshapes the window to the path's aspect; the SizeChanged this raises performs the
        ' redraw.
        If aspect >= 1 Then
            Me.Height = Me.Width / aspect + 50
        Else
            Me.Width = Me.Height * aspect + 28
        End If
    End Sub

    ''' <summary>
    ''' Draws every preview line into a new bitmap in G-code units, flipping Y against ysize and
    ''' shifting by one unit. It relies on the fields GCodeExtents sets. The previous X, Y, M and
    ''' shading word carry over to lines that omit them, starting from 0,0, M5 and 0.
    ''' </summary>
    Private Sub DrawGCode()
        Dim gcodeline As String

        g92 = 0

        If Form3.PreviewLines.Count < 1 Then Exit Sub
        If gcodedisplayed = False Then Exit Sub

        ' The bitmap from the last pass is disposed here, before a new one the size of the display
        ' is made.
        If GCodeDisplay.BackgroundImage IsNot Nothing Then GCodeDisplay.BackgroundImage.Dispose()
        GCodeDisplay.BackgroundImage = Nothing
        GCodeDisplay.Image = Nothing
        Dim bm As New Bitmap(GCodeDisplay.Width, GCodeDisplay.Height)
        Dim gr As Graphics = System.Drawing.Graphics.FromImage(bm)

        If Form1.AntiAliasDisplayToolStripMenuItem.Checked = True Then
            gr.SmoothingMode = SmoothingMode.AntiAlias
        End If

        Dim myPen As Drawing.Pen
        'get GCodeDisplay aspect ratio
        'get Image Scale
        Dim scale As Single = Math.Min(GCodeDisplay.Width / (xsize + 1), GCodeDisplay.Height / (ysize + 2))
        If scale > 0 Then
            gr.ScaleTransform(scale, scale)
        End If

        ' A width of 0 draws the thinnest line, whatever the scale.
        myPen = New System.Drawing.Pen(Color.FromArgb(0, 0, 0), 0)
        pxval = 0
        pyval = 0
        pmval = 5
        psval = 0

        For Each gcodeline In Form3.PreviewLines
            xloc = gcodeline.IndexOf("X")
            yloc = gcodeline.IndexOf("Y")
            mloc = gcodeline.IndexOf("M")
            ' G92 lines are counted so the origin marker below is drawn only at the first one.
            If Microsoft.VisualBasic.Left(gcodeline, 3) = "G92" Then g92 = g92 + 1
            ' Z mode reads the Z word as the shade. Otherwise the power word is L, P or S
            ' depending on the controller setting, and F replaces it when more than three distinct
            ' feeds were found.
            If Form1.CNCModeZToolStripMenuItem.Checked = False Then
                If Form3.benbox = False Then
                    If Form3.LaserBotExperimentalToolStripMenuItem.Checked = True Then
                        sloc = gcodeline.IndexOf("P")
                    Else
                        sloc = gcodeline.IndexOf("S")
                    End If
                Else
                    sloc = gcodeline.IndexOf("L")
                End If
                If fvalcount > 3 Then sloc = gcodeline.IndexOf("F")
            Else
                sloc = gcodeline.IndexOf("Z")
            End If

            ' x y m and s values are lost if not specified in current command
            'when reading line, keep last x,y,m,s values to use as defaults
            If xloc > -1 Then
                xval = getvalue(gcodeline, xloc + 1)
            Else
                xval = pxval
            End If
            If yloc > -1 Then
                yval = getvalue(gcodeline, yloc + 1)
            Else
                yval = pyval
            End If
            If mloc > -1 Then
                mval = getvalue(gcodeline, mloc + 1)
            Else
                mval = pmval
            End If
            If sloc > -1 Then
                sval = getvalue(gcodeline, sloc + 1)
            Else
                sval = psval
            End If
            ' The word as read, before the scaling below, is the default for the next line.
            psval = sval

            ' assume m5 if m value is not 3 4 or 5
            If mval <> 3 And mval <> 4 And mval <> 5 Then
                mval = 5
            End If

            If Form1.CNCModeZToolStripMenuItem.Checked = False Then
                ' smax is at least 255 and comes from S words even when P or L is read, so values
                ' are scaled down only when an S word exceeds 255. smax 1000 and S400 give 102.
                ' Feed values are not power values and are left to the feed range below.
                If fvalcount <= 3 Then sval = sval / smax * 255

                If fvalcount > 3 Then
                    ' Inverted so a faster feed draws lighter. With fmin 1000, fmax 3000 and F1500
                    ' this gives 255 - 500 / 2000 * 255 = 191.
                    sval = 255 - ((sval - fmin) / (fmax - fmin) * 255)
                End If

                If sval > 255 Then sval = 255
                If sval < 0 Then sval = 0
            Else 'z axis
                ' Depth is taken as a fraction of Form1.ZDepth: with ZDepth 2, Z0.5 gives 63.75,
                ' stored as 64.
                sval = sval / Form1.ZDepth * 255
                If sval > 255 Then sval = 255
                If sval < 0 Then sval = 0
            End If

            ' The marker sits at this line's X and Y. Raising g92 to 2 stops later lines from
            ' drawing it again, and its size of 8, 4 or 2 units follows the path's size.
            If g92 = 1 Then
                If showorigin = True Then
                    If xsize >= 200 And ysize >= 200 Then
                        gr.FillEllipse(Brushes.OrangeRed, New Rectangle(xval - 3, ysize - yval - 3, 8, 8))
                    ElseIf xsize >= 100 And ysize >= 100 Then
                        gr.FillEllipse(Brushes.OrangeRed, New Rectangle(xval - 1, ysize - yval - 1, 4, 4))
                    Else
                        gr.FillEllipse(Brushes.OrangeRed, New Rectangle(xval - 0, ysize - yval - 0, 2, 2))

                    End If
                End If
                g92 = g92 + 1
            End If
            'draw line if m3 or m4
            If mval = 3 Or mval = 4 Then
                ' With nolaserline, zero-power burn moves are not drawn; with darklaserline, they
                ' are drawn red using the pen width last set.
                If nolaserline = True And sval < 1 Then GoTo skipdraw1
                If darklaserline = True And sval < 1 Then
                    myPen.Color = Color.Red
                    gr.DrawLine(myPen, pxval + 1, ysize - pyval + 1, xval + 1, ysize - yval + 1)
                ElseIf rainbowlaserline = True Then
                    ' Bands of about 51: 25 or less is yellow, then up to 76 green, 127 blue, 178
                    ' orange and 229 red, with anything above that black.
                    myPen.Color = Color.Yellow
                    myPen.Width = laserwidth
                    If sval > 25 Then myPen.Color = Color.Green
                    If sval > 76 Then myPen.Color = Color.Blue
                    If sval > 127 Then myPen.Color = Color.Orange
                    If sval > 178 Then myPen.Color = Color.Red
                    If sval > 229 Then myPen.Color = Color.Black
                    gr.DrawLine(myPen, pxval + 1, ysize - pyval + 1, xval + 1, ysize - yval + 1)
                Else
                    ' A value of 0 gives yellow (255,255,0), and 255 gives blue (0,0,255).
                    myPen.Color = Color.FromArgb(255 - sval, 255 - sval, sval)
                    myPen.Width = laserwidth
                    gr.DrawLine(myPen, pxval + 1, ysize - pyval + 1, xval + 1, ysize - yval + 1)
                End If
            ElseIf darklaserline = True Then
                myPen.Color = Color.Black
                myPen.Width = laserwidth
                gr.DrawLine(myPen, pxval + 1, ysize - pyval + 1, xval + 1, ysize - yval + 1)
            End If
' Every move reaches here, drawn or not, so the previous point always follows the path.
skipdraw1:
            pxval = xval
            pyval = yval
            pmval = mval
            pfval = fval
            If stepspeed >= 3 Then skipcount = skipcount + 1
            If stepmode = True Then
                ' Speed 4 pauses every 10 lines and speed 3 every 4; speeds 1 and 2 pause on every
                ' line. Skipped lines still show the partial bitmap.
                If stepspeed = 4 And skipcount < 10 Then GoTo skipstep
                If stepspeed = 3 And skipcount < 4 Then GoTo skipstep

                skipcount = 0
                StepTimer.Start()
                stepreleased = False
                ' DoEvents lets timer, key, resize and close events run inside this wait,
                ' including handlers that call DrawGCode again. StepTimer_Tick, FormClosing
                ' and the end of such a nested DrawGCode set stepreleased to end it; after the last two
                ' step mode is off and this pass stops, the nested pass having drawn the path.
                Do While Not stepreleased
                    Application.DoEvents()
                Loop
                If stepmode = False Then Exit Sub
skipstep:
                ' Shows the bitmap as it is being drawn, since the background was cleared at the
                ' start.
                GCodeDisplay.Image = bm
            End If
        Next
        ' Playback is one pass, so the next redraw draws the whole path at once. An outer pass
        ' waiting on a line is let go.
        stepmode = False
        StepTimer.Stop()
        stepreleased = True

        ' Draws the frame box from Form3 in green, with the same flip and shift as the path.
        If showframe = True Then
            myPen.Color = Color.Green
            myPen.Width = 0
            gr.DrawLine(myPen, Form3.frameminx + 1, ysize - Form3.framemaxy + 1, Form3.frameminx + 1, ysize - Form3.frameminy + 1)
            gr.DrawLine(myPen, Form3.frameminx + 1, ysize - Form3.framemaxy + 1, Form3.framemaxx + 1, ysize - Form3.framemaxy + 1)
            gr.DrawLine(myPen, Form3.framemaxx + 1, ysize - Form3.framemaxy + 1, Form3.framemaxx + 1, ysize - Form3.frameminy + 1)
            gr.DrawLine(myPen, Form3.framemaxx + 1, ysize - Form3.frameminy + 1, Form3.frameminx + 1, ysize - Form3.frameminy + 1)
        End If

        GCodeDisplay.Image = Nothing
        GCodeDisplay.BackgroundImage = bm

        If showdims Then
            OriginLabel.Text = "(" & Format(xmin, "0.0") & "," & Format(ymin, "0.0") & ")"
            MaxLabel.Text = "(" & Format(xmax, "0.0") & "," & Format(ymax, "0.0") & ")"
            ' Labels are placed in display pixels, so the extents are multiplied by scale.
            OriginLabel.Location = New System.Drawing.Point(2, ysize * scale)
            MaxLabel.Location = New System.Drawing.Point(xsize * scale - MaxLabel.Width - 2, 0)
            OriginLabel.Visible = True
            MaxLabel.Visible = True
        Else
            OriginLabel.Visible = False
            MaxLabel.Visible = False
        End If
        ' With no G92 line, the marker goes at X 0 and Y ysize, without the one-unit shift.
        If showorigin = True And g92 = 0 Then
            If xsize >= 200 And ysize >= 200 Then
                gr.FillEllipse(Brushes.OrangeRed, New Rectangle(0, ysize, 8, 8))
            ElseIf xsize >= 100 And ysize >= 100 Then
                gr.FillEllipse(Brushes.OrangeRed, New Rectangle(0, ysize, 4, 4))
            Else
                gr.FillEllipse(Brushes.OrangeRed, New Rectangle(0, ysize, 2, 2))
            End If

        End If

        Cursor.Current = System.Windows.Forms.Cursors.Default

        myPen.Dispose()
        gr.Dispose()

    End Sub

    ''' <summary>
    ''' Scans every preview line for X, Y, S and F, carrying each forward when a line omits it, and
    ''' sets the bounds, smax, the feed range and fvalcount. S is read here whatever the mode, so
    ''' smax follows S words only. Feeds of 1000, 1500, 2000 and 3000 give fvalcount 4, and
    ''' DrawGCode then shades by feed.
    ''' </summary>
    Private Sub GCodeExtents()
        Dim gcodeline As String
        fvalcount = 0
        fvallist.Clear()
        ' Start values lie outside the expected range so the first line sets each bound; because
        ' smax starts at 255, nothing is scaled while S stays at or below 255.
        xmin = 99999
        ymin = 99999
        xmax = -1
        ymax = -1
        smax = 255
        smin = 999
        fmin = 99999
        fmax = 0
        pxval = 0
        pyval = 0
        psval = 0

        For Each gcodeline In Form3.PreviewLines
            xloc = gcodeline.IndexOf("X")
            yloc = gcodeline.IndexOf("Y")
            sloc = gcodeline.IndexOf("S")
            floc = gcodeline.IndexOf("F")
            'x,y,s,f values are lost if not specified in command

            'When reading a line, keep the last x,y,s,f values as defaults

            If xloc > -1 Then
                xval = getvalue(gcodeline, xloc + 1)
            Else
                xval = pxval
            End If
            If yloc > -1 Then
                yval = getvalue(gcodeline, yloc + 1)
            Else
                yval = pyval
            End If
            If sloc > -1 Then
                sval = getvalue(gcodeline, sloc + 1)
            Else
                sval = psval
            End If
            If floc > -1 Then
                fval = getvalue(gcodeline, floc + 1)
            Else
                fval = pfval
            End If
            ' Only explicit F words are listed, so a carried feed adds nothing; Distinct below
            ' counts each value once.
            If floc > -1 Then fvallist.Add(fval)
            If xval < xmin Then xmin = xval
            If xval > xmax Then xmax = xval
            If yval < ymin Then ymin = yval
            If yval > ymax Then ymax = yval
            If sval > smax Then smax = sval
            If sval < smin Then smin = sval
            If fval > 0 Then
                If fval < fmin Then fmin = fval
                If fval > fmax Then fmax = fval
            End If
            pxval = xval
            pyval = yval
            psval = sval
            pfval = fval
        Next

        ' The frame box widens the extents so it fits inside the scaled picture.
        If showframe Then
            If Form3.frameminx < xmin Then xmin = Form3.frameminx
            If Form3.frameminy < ymin Then ymin = Form3.frameminy
            If Form3.framemaxx > xmax Then xmax = Form3.framemaxx
            If Form3.framemaxy > ymax Then ymax = Form3.framemaxy
        End If

        fvalcount = fvallist.Distinct.Count()

        ' Conversion to Integer rounds: xmin 0 and xmax 99.6 give 100.6, stored as 101.
        xsize = xmax - xmin + 1
        ysize = ymax - ymin + 1
        aspect = xsize / ysize

    End Sub

    Private Sub GCodeDisplay_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GCodeDisplay.DoubleClick
        ' A double click recomputes the extents and then redraws.
        GCodeExtents()
        DrawGCode()
    End Sub

    Private Sub StepTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StepTimer.Tick
        ' Ends the current step pause in DrawGCode.
        stepreleased = True
    End Sub

End Class
