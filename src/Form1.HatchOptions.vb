' Menu and text-box handlers that store hatch-fill options in My.Settings and then mark existing
' lines stale. Most handlers update the setting, sometimes clear sibling menu items, set
' LinesGenerated to False and call UpdateImage so the preview is redrawn with the new options; the
' combine-paths button only stores its setting. Spacing items and direction items act like radio
' groups: selecting one clears the others, but unchecking leaves none chosen. Right-clicks on the
' cross and diagonal items switch a variant kept in the item text or in hatchBackslash. Custom
' spacing from 0.1 to 10 is accepted on Enter or on focus loss; anything else restores the
' previous value.
Imports System.IO.Ports
Imports Microsoft.Win32
Imports CsPotrace
Imports System.Math
Imports System
Imports System.Drawing.Drawing2D


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Bit flags with the Win32 SetThreadExecutionState values, combined with Or; ES_CONTINUOUS
    ''' makes the chosen state persist until it is changed again.
    ''' </summary>
    Public Enum EXECUTION_STATE As Integer
        ES_AWAYMODE_REQUIRED = &H40
        ES_CONTINUOUS = &H80000000
        ES_DISPLAY_REQUIRED = &H2
        ES_SYSTEM_REQUIRED = &H1
    End Enum

    Private Sub WideSpacingToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles WideSpacingToolStripMenuItem.Click

        ' Selecting wide clears both other spacing choices in the menu and in settings; unchecking
        ' clears only hatchwide, so no spacing choice remains set.
        If WideSpacingToolStripMenuItem.Checked = True Then 'If we select item
            NarrowSpacingToolStripMenuItem.Checked = False
            CustomSpacingToolStripMenuItem.Checked = False
            My.Settings.hatchnarrow = False
            My.Settings.hatchcustom = False
            My.Settings.hatchwide = True
        Else
            My.Settings.hatchwide = False
        End If
        ' Every option change here resets LinesGenerated before UpdateImage, so the redraw does
        ' not treat previously generated lines as current.
        LinesGenerated = False
        UpdateImage()

    End Sub

    Private Sub CustomSpacingToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CustomSpacingToolStripMenuItem.Click

        ' Same radio-group rule as the wide item, with custom as the selected choice.
        If CustomSpacingToolStripMenuItem.Checked = True Then 'If we select item
            NarrowSpacingToolStripMenuItem.Checked = False
            WideSpacingToolStripMenuItem.Checked = False
            My.Settings.hatchnarrow = False
            My.Settings.hatchwide = False
            My.Settings.hatchcustom = True
        Else
            My.Settings.hatchcustom = False
        End If
        LinesGenerated = False
        UpdateImage()

    End Sub

    Private Sub ExcludeOutlineToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExcludeOutlineToolStripMenuItem.Click

        If ExcludeOutlineToolStripMenuItem.Checked = True Then
            My.Settings.hatchoutline = True
        Else
            My.Settings.hatchoutline = False
        End If
        LinesGenerated = False
        UpdateImage()

    End Sub

    Private Sub CrossHatchToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CrossHatchToolStripMenuItem.Click

        ' Checking cross hatch clears vertical and diagonal; unchecking leaves them as they were.
        If CrossHatchToolStripMenuItem.Checked = True Then
            My.Settings.xhatch = True
        Else
            My.Settings.xhatch = False
        End If

        If CrossHatchToolStripMenuItem.Checked = True Then
            VerticalLinesToolStripMenuItem.Checked = False
            My.Settings.hatchvert = False
        End If

        If CrossHatchToolStripMenuItem.Checked = True Then
            DiagonalLinesToolStripMenuItem.Checked = False
            My.Settings.hatchdiag = False
        End If

        LinesGenerated = False
        UpdateImage()

    End Sub

    Private Sub CrossHatchToolStripMenuItem_MouseDown(sender As Object, e As MouseEventArgs) Handles CrossHatchToolStripMenuItem.MouseDown

        If e.Button = Windows.Forms.MouseButtons.Right Then

            ' The item text is the only record of the X or + variant, and the match is exact: any
            ' text other than "Cross Hatch (X)" becomes "(X)", so renaming the item changes how
            ' the toggle behaves.
            If CrossHatchToolStripMenuItem.Text = "Cross Hatch (X)" Then
                CrossHatchToolStripMenuItem.Text = "Cross Hatch (+)"
            Else
                CrossHatchToolStripMenuItem.Text = "Cross Hatch (X)"
            End If

            LinesGenerated = False
            UpdateImage()

        End If

    End Sub

    Private Sub DiagonalLinesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DiagonalLinesToolStripMenuItem.Click

        ' This handler flips Checked itself, whereas the other items read Checked as it already
        ' stands when Click fires.
        DiagonalLinesToolStripMenuItem.Checked = Not DiagonalLinesToolStripMenuItem.Checked

        If DiagonalLinesToolStripMenuItem.Checked = True Then
            My.Settings.hatchdiag = True
        Else
            My.Settings.hatchdiag = False
        End If

        If DiagonalLinesToolStripMenuItem.Checked = True Then
            VerticalLinesToolStripMenuItem.Checked = False
            My.Settings.hatchvert = False
        End If

        If DiagonalLinesToolStripMenuItem.Checked = True Then
            CrossHatchToolStripMenuItem.Checked = False
            My.Settings.xhatch = False
        End If

        LinesGenerated = False
        UpdateImage()

    End Sub

    Private Sub DiagonalLinesToolStripMenuItem_MouseDown(sender As Object, e As MouseEventArgs) Handles DiagonalLinesToolStripMenuItem.MouseDown

        If e.Button = Windows.Forms.MouseButtons.Right Then

            ' Each right-click flips the direction: False shows "/", True shows "\".
            hatchBackslash = Not hatchBackslash

            If hatchBackslash = False Then
                DiagonalLinesToolStripMenuItem.Text = "Diagonal Lines (/)"
            Else
                DiagonalLinesToolStripMenuItem.Text = "Diagonal Lines (\)"
            End If

            LinesGenerated = False
            UpdateImage()

        End If


    End Sub

    Private Sub ToolStripButton33_Click(sender As Object, e As EventArgs) Handles ToolStripButton33.Click

        ' Only the setting changes here; no lines are regenerated.
        ToolStripButton33.Checked = Not ToolStripButton33.Checked
        If ToolStripButton33.Checked = True Then
            My.Settings.sketchcombinepaths = True
        Else
            My.Settings.sketchcombinepaths = False
        End If


    End Sub

    Private Sub hatchcustomspacingvalue_KeyDown(sender As Object, e As KeyEventArgs) Handles hatchcustomspacingvalue.KeyDown

        If (e.KeyCode = Keys.Enter) Then

            ' Kept so a rejected entry can be put back.
            Dim hatchcustomval_hold As Single = hatchcustomval

            Try

                ' Val reads only the leading number, so "2.5mm" gives 2.5 and "abc" gives 0, which
                ' fails the range check.
                hatchcustomval = Val(hatchcustomspacingvalue.Text)

                ' Inclusive range: 0.1 and 10 pass, while 12 is rejected and the box shows the old
                ' value again.
                If (hatchcustomval >= 0.1 And hatchcustomval <= 10) Then
                    My.Settings.hatchcustomvalue = hatchcustomval
                    LinesGenerated = False
                    UpdateImage()
                Else
                    hatchcustomval = hatchcustomval_hold
                    hatchcustomspacingvalue.Text = hatchcustomval.ToString
                End If
            Catch ex As Exception
                hatchcustomval = hatchcustomval_hold
                hatchcustomspacingvalue.Text = hatchcustomval.ToString
            End Try


        End If

    End Sub

    Private Sub hatchcustomspacingvalue_LostFocus(sender As Object, e As EventArgs) Handles hatchcustomspacingvalue.LostFocus

        ' Same validation as the Enter path; after an accepted Enter, losing focus runs it again
        ' with the same text and redraws a second time.
        Dim hatchcustomval_hold As Single = hatchcustomval

        Try

            hatchcustomval = Val(hatchcustomspacingvalue.Text)

            If (hatchcustomval >= 0.1 And hatchcustomval <= 10) Then
                My.Settings.hatchcustomvalue = hatchcustomval
                LinesGenerated = False
                UpdateImage()
            Else
                hatchcustomval = hatchcustomval_hold
                hatchcustomspacingvalue.Text = hatchcustomval.ToString
            End If
        Catch ex As Exception
            hatchcustomval = hatchcustomval_hold
            hatchcustomspacingvalue.Text = hatchcustomval.ToString
        End Try


    End Sub

End Class
