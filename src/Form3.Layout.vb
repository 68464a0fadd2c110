' Repositions and resizes Form3's controls to fit the current form size. ResizeElements reads
' Me.Width and Me.Height, the shared dpiX and dpiY fields, DebugCB and Form1's Z-axis menu item.
' Every offset is a constant multiplied by dpiX or dpiY, so the layout scales with those values.
' Two branches choose the layout: one for the message panes, depending on whether debug is
' checked, and one for the jog controls, depending on whether the Z axis is enabled.
Imports System.Math

Partial Public Class Form3
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every call recomputes all positions from scratch, so it can be called repeatedly, for
    ''' example on each resize or when one of the two checkboxes changes.
    ''' </summary>
    Private Sub ResizeElements()
        ' Anchors the panel to the right edge. For example, with dpiX of 120 and a width of 800,
        ' the result is 800 - 194 = 606. Assigning the Double result to the Integer property
        ' rounds it.
        ControlsPanel.Left = Me.Width - (1.6166666666666667 * dpiX)
        GCodeTB.Width = Me.Width - (1.7083333333333333 * dpiX)

        ' Normal mode gives most of the height to GCodeTB, and MessageTB sits below it. In this
        ' branch MessageTB.Height is not assigned.
        If DebugCB.Checked = False Then
            GCodeTB.Height = Me.Height - (2.1333333333333333 * dpiY)
            MessageTB.Top = Me.Height - (1.775 * dpiY)
        Else
            ' Debug mode shrinks GCodeTB to one pixel and lets MessageTB take over the area. Its
            ' top is a fixed 35 pixels rather than being scaled by dpiY.
            GCodeTB.Height = 1
            MessageTB.Top = 35
            MessageTB.Height = Me.Height - (1.3916666666666666 * dpiY)
        End If

        MessageTB.Width = Me.Width - (1.7083333333333333 * dpiX)
        UserSendTB.Top = Me.Height - (1.0583333333333333 * dpiY)
        UserSendTB.Width = Me.Width - (3.5083333333333333 * dpiX)
        Label1.Top = Me.Height - (1.0333333333333334 * dpiY)
        ' The BufferPanel, SendGCode and StopSendButton lines below compute their Left from this
        ' width, so this width must be set before them.
        aProgressBarSent.Width = Me.Width - (2.7916666666666665 * dpiX)
        aProgressBarSent.Top = Me.Height - (0.7666666666666667 * dpiY)
        BufferPanel.Left = aProgressBarSent.Width + (0.10833333333333334 * dpiX)
        BufferPanel.Top = Me.Height - (0.7666666666666667 * dpiY)
        SendGCode.Left = aProgressBarSent.Width + (0.625 * dpiX)
        SendGCode.Top = Me.Height - (0.775 * dpiY)
        StopSendButton.Left = aProgressBarSent.Width + (0.26666666666666666 * dpiX)
        StopSendButton.Top = Me.Height - (0.775 * dpiY)
        ' This depends on the GCodeTB width set above, so it keeps GcodeSim near the right end of
        ' that box.
        GcodeSim.Left = GCodeTB.Width - (0.7916666666666666 * dpiX)
        EMOButton.Left = Me.Width - (1.5 * dpiX)
        EMOButton.Top = Me.Height - (1.7083333333333333 * dpiY)
        DebugCB.Left = Me.Width - (0.31666666666666665 * dpiX)
        DebugCB.Top = Me.Height - (0.5416666666666666 * dpiY)

        'Resize jog controls if Z axis is enabled.
        If Form1.LaserEnableZAxisToolStripMenuItem.Checked = True Then
            ' Button6 to Button8 form an extra column at x = 1.0083 * dpiX, to the right of the
            ' 3x3 grid. They are shown only when the Z axis is enabled.
            Button6.Size = New Size(0.225 * dpiX, 0.39166666666666666 * dpiY)
            Button7.Size = New Size(0.225 * dpiX, 0.39166666666666666 * dpiY)
            Button8.Size = New Size(0.225 * dpiX, 0.21666666666666667 * dpiY)

            Button6.Location = New Point(1.0083333333333333 * dpiX, 0.008333333333333333 * dpiY)
            Button7.Location = New Point(1.0083333333333333 * dpiX, 0.6166666666666667 * dpiY)
            Button8.Location = New Point(1.0083333333333333 * dpiX, 0.4 * dpiY)

            Button6.Visible = True
            Button7.Visible = True
            Button8.Visible = True


            ' The grid cells shrink to 0.3333 units so the extra column fits. At dpiX 120 each
            ' cell is 40 pixels.
            Button1.Size = New Size(0.3333333333333333 * dpiX, 0.3333333333333333 * dpiY)
            HomeButton.Size = New Size(0.3333333333333333 * dpiX, 0.3333333333333333 * dpiY)
            LeftUpJogButton.Size = New Size(0.3333333333333333 * dpiX, 0.3333333333333333 * dpiY)
            UpJogButton.Size = New Size(0.3333333333333333 * dpiX, 0.3333333333333333 * dpiY)
            RightUpJogButton.Size = New Size(0.3333333333333333 * dpiX, 0.3333333333333333 * dpiY)
            LeftJogButton.Size = New Size(0.3333333333333333 * dpiX, 0.3333333333333333 * dpiY)
            RightJogButton.Size = New Size(0.3333333333333333 * dpiX, 0.3333333333333333 * dpiY)
            LeftDownJogButton.Size = New Size(0.3333333333333333 * dpiX, 0.3333333333333333 * dpiY)
            DownJogButton.Size = New Size(0.3333333333333333 * dpiX, 0.3333333333333333 * dpiY)
            RightDownJogButton.Size = New Size(0.3333333333333333 * dpiX, 0.3333333333333333 * dpiY)

            ' Cell origins step by 0.3333 units (0.0083, 0.3417, 0.675), so neighbouring cells
            ' touch. Button1 and HomeButton share the centre cell.
            Button1.Location = New Point(0.3416666666666667 * dpiX, 0.3416666666666667 * dpiY)
            HomeButton.Location = New Point(0.3416666666666667 * dpiX, 0.3416666666666667 * dpiY)
            LeftUpJogButton.Location = New Point(0.008333333333333333 * dpiX, 0.008333333333333333 * dpiY)
            UpJogButton.Location = New Point(0.3416666666666667 * dpiX, 0.008333333333333333 * dpiY)
            RightUpJogButton.Location = New Point(0.675 * dpiX, 0.008333333333333333 * dpiY)
            LeftJogButton.Location = New Point(0.008333333333333333 * dpiX, 0.3416666666666667 * dpiY)
            RightJogButton.Location = New Point(0.675 * dpiX, 0.3416666666666667 * dpiY)
            LeftDownJogButton.Location = New Point(0.008333333333333333 * dpiX, 0.675 * dpiY)
            DownJogButton.Location = New Point(0.3416666666666667 * dpiX, 0.675 * dpiY)
            RightDownJogButton.Location = New Point(0.675 * dpiX, 0.675 * dpiY)

            ' The readouts shrink and move up to make room for the Z position label.
            ZPos.Visible = True
            XPos.Size = New Size(0.8083333333333333 * dpiX, 0.15833333333333333 * dpiY)
            YPos.Size = New Size(0.8083333333333333 * dpiX, 0.15833333333333333 * dpiY)
            XPos.Location = New Point(0, 0.03333333333333333 * dpiY)
            YPos.Location = New Point(0, 0.2 * dpiY)


            ' The font is replaced only when the size differs, so repeated resizes do not create a
            ' new Font on every call.
            If XPos.Font.Size <> 10.8! Then XPos.Font = New Font("Lucida Console", 10.8!)
            If YPos.Font.Size <> 10.8! Then YPos.Font = New Font("Lucida Console", 10.8!)
        Else
            ' With the Z axis disabled, the extra column is hidden and the grid uses larger cells.
            Button6.Visible = False
            Button7.Visible = False
            Button8.Visible = False

            ' Cells grow to 0.4167 units, which is 50 pixels at dpiY 120, and the origins move to
            ' 0.4167 and 0.825.
            Button1.Size = New Size(0.4166666666666667 * dpiX, 0.4166666666666667 * dpiY)
            HomeButton.Size = New Size(0.4166666666666667 * dpiX, 0.4166666666666667 * dpiY)
            LeftUpJogButton.Size = New Size(0.4166666666666667 * dpiX, 0.4166666666666667 * dpiY)
            UpJogButton.Size = New Size(0.4166666666666667 * dpiX, 0.4166666666666667 * dpiY)
            RightUpJogButton.Size = New Size(0.4166666666666667 * dpiX, 0.4166666666666667 * dpiY)
            LeftJogButton.Size = New Size(0.4166666666666667 * dpiX, 0.4166666666666667 * dpiY)
            RightJogButton.Size = New Size(0.4166666666666667 * dpiX, 0.4166666666666667 * dpiY)
            LeftDownJogButton.Size = New Size(0.4166666666666667 * dpiX, 0.4166666666666667 * dpiY)
            DownJogButton.Size = New Size(0.4166666666666667 * dpiX, 0.4166666666666667 * dpiY)
            RightDownJogButton.Size = New Size(0.4166666666666667 * dpiX, 0.4166666666666667 * dpiY)

            Button1.Location = New Point(0.4166666666666667 * dpiX, 0.4166666666666667 * dpiY)
            HomeButton.Location = New Point(0.4166666666666667 * dpiX, 0.4166666666666667 * dpiY)
            LeftUpJogButton.Location = New Point(0.008333333333333333 * dpiX, 0.008333333333333333 * dpiY)
            UpJogButton.Location = New Point(0.4166666666666667 * dpiX, 0.008333333333333333 * dpiY)
            RightUpJogButton.Location = New Point(0.825 * dpiX, 0.008333333333333333 * dpiY)
            LeftJogButton.Location = New Point(0.008333333333333333 * dpiX, 0.4166666666666667 * dpiY)
            RightJogButton.Location = New Point(0.825 * dpiX, 0.4166666666666667 * dpiY)
            LeftDownJogButton.Location = New Point(0.008333333333333333 * dpiX, 0.825 * dpiY)
            DownJogButton.Location = New Point(0.4166666666666667 * dpiX, 0.825 * dpiY)
            RightDownJogButton.Location = New Point(0.825 * dpiX, 0.825 * dpiY)

            ' Without the Z label, the X and Y readouts become taller and wider and are spaced
            ' further apart.
            ZPos.Visible = False
            XPos.Size = New Size(1.0166666666666666 * dpiX, 0.2 * dpiY)
            YPos.Size = New Size(1.0166666666666666 * dpiX, 0.2 * dpiY)
            XPos.Location = New Point(0, 0.05 * dpiY)
            YPos.Location = New Point(0, 0.3 * dpiY)

            ' This uses the same size check as the Z branch, with the larger 13.8 point font.
            If XPos.Font.Size <> 13.8! Then XPos.Font = New Font("Lucida Console", 13.8!)
            If YPos.Font.Size <> 13.8! Then YPos.Font = New Font("Lucida Console", 13.8!)
        End If
    End Sub

End Class
