''' <summary>
''' Dialog for setting up a rotary axis in place of X or Y. The diameter or circumference gives
''' `cir`, and the steps per rotation give `spr`. Both are saved to `My.Settings` as each field is
''' validated. `updatependingchanges` then derives steps per mm and a three-bit direction mask,
''' writes two setting lines into `Form3.f6outputline1` and `f6outputline2`, and previews them in
''' `ChangesLabel`. OK raises `Form3.f6ok` for `Form3` to act on.
''' </summary>
Public Class Form6
    Dim spr As Integer                              'holds steps per rotation value
    Dim spm As Integer                              'holds calculated steps per mm
    Dim cir As Double                               'holds circumference
    Private Sub DiaTB_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles DiaTB.Validated
        Try
            ' Diameter 20 gives a circumference of 62.832. Input too large for `Decimal` throws,
            ' and the catch restores 20.0.
            CirTB.Text = Decimal.Round((Math.PI * (Val(DiaTB.Text))), 3, MidpointRounding.AwayFromZero)
            My.Settings.rotarydia = DiaTB.Text
            cir = Math.PI * (Val(DiaTB.Text))
            updatependingchanges()
        Catch ex As Exception
            DiaTB.Text = "20.0"
        End Try
    End Sub
    Private Sub CirTB_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles CirTB.Validated
        Try
            ' Diameter is rounded to one decimal (circumference 100 gives 31.8), but `cir` keeps
            ' the exact circumference entered.
            DiaTB.Text = Decimal.Round((Val(CirTB.Text) / Math.PI), 1, MidpointRounding.AwayFromZero)
            My.Settings.rotarydia = DiaTB.Text
            cir = Val(CirTB.Text)
            updatependingchanges()
        Catch ex As Exception
            CirTB.Text = "62.83"
        End Try
    End Sub
    Private Sub OKButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OKButton.Click
        ' Flags the pending lines as accepted for `Form3`.
        Form3.f6ok = True
        Me.Close()
    End Sub
    Private Sub Form6_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        OrigSteps.Text = My.Settings.rotaryorigsteps
        OrigDir.Text = My.Settings.rotaryorigaxis
        ' Setting `Checked` here fires the `CheckedChanged` handlers before `cir` and `spr` are
        ' loaded. The zero guard in `updatependingchanges` makes those early calls return without
        ' output.
        If My.Settings.rotaryxy = 0 Then
            XRB.Checked = True
        Else
            YRB.Checked = True
        End If
        If My.Settings.rotaryrev = True Then
            RevCB.Checked = True
        Else
            RevCB.Checked = False
        End If
        DiaTB.Text = My.Settings.rotarydia
        Try
            CirTB.Text = Decimal.Round((Math.PI * (Val(DiaTB.Text))), 3, MidpointRounding.AwayFromZero)
            cir = Math.PI * (Val(DiaTB.Text))
        Catch ex As Exception
            DiaTB.Text = "20.0"
            CirTB.Text = "62.83"
            cir = 62.83185307179586
        End Try
        spr = My.Settings.rotarysteps
        ' The "#" format shows an empty box when `spr` is 0.
        StepsTB.Text = spr.ToString("#")
        updatependingchanges()
    End Sub
    Private Sub XRB_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles XRB.Validated
        If XRB.Checked = True Then
            My.Settings.rotaryxy = 0
        End If
    End Sub
    Private Sub YRB_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles YRB.Validated
        If YRB.Checked = True Then
            My.Settings.rotaryxy = 1
        End If
    End Sub
    Private Sub RevCB_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles RevCB.Validated
        If RevCB.Checked = True Then
            My.Settings.rotaryrev = True
        Else
            My.Settings.rotaryrev = False
        End If
    End Sub
    Private Sub StepsTB_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles StepsTB.Validated
        Try
            ' `Val` returns 0 for non-numeric text, so bad or non-positive input puts back the
            ' previous `spr`.
            If Val(StepsTB.Text) > 0 Then
                ' The `Double` from `Val` is rounded into the `Integer`, so 200.5 becomes 200.
                spr = Val(StepsTB.Text)
                My.Settings.rotarysteps = spr
                updatependingchanges()
            Else
                StepsTB.Text = spr.ToString("#")
            End If
        Catch ex As Exception
            StepsTB.Text = spr.ToString("#")
        End Try
    End Sub
    Private Sub updatependingchanges()
        Dim dirmask As Integer
        Dim spmsetting As String
        ' Skips the update until both values are known. A zero `cir` would give an infinite
        ' quotient that cannot convert to `Integer`.
        If cir = 0 Or spr = 0 Then
            Exit Sub
        End If
        dirmask = 0
        ' Assigning to `Integer` rounds the quotient. For example, 3200 steps over 62.832 mm is
        ' 50.93, so `spm` is 51.
        spm = spr / cir
        If XRB.Checked = True Then
            spmsetting = "100"
        Else
            spmsetting = "101"
        End If
        ' Bits 1, 2 and 4 mirror the X, Y and Z swap menu items. With reversal on, the bit of the
        ' axis carrying the rotary is inverted. For example, X selected with no swaps gives a mask
        ' of 1.
        If RevCB.Checked = True Then
            If XRB.Checked = True Then
                If Form3.SwapXAxisDirectionToolStripMenuItem.Checked = False Then
                    dirmask = dirmask + 1
                End If
                If Form3.SwapYAxisDirectionToolStripMenuItem.Checked = True Then
                    dirmask = dirmask + 2
                End If
                If Form3.SwapZAxisDirectionToolStripMenuItem.Checked = True Then
                    dirmask = dirmask + 4
                End If
            Else
                If Form3.SwapXAxisDirectionToolStripMenuItem.Checked = True Then
                    dirmask = dirmask + 1
                End If
                If Form3.SwapYAxisDirectionToolStripMenuItem.Checked = False Then
                    dirmask = dirmask + 2
                End If
                If Form3.SwapZAxisDirectionToolStripMenuItem.Checked = True Then
                    dirmask = dirmask + 4
                End If
            End If
        Else
            If Form3.SwapXAxisDirectionToolStripMenuItem.Checked = True Then
                dirmask = dirmask + 1
            End If
            If Form3.SwapYAxisDirectionToolStripMenuItem.Checked = True Then
                dirmask = dirmask + 2
            End If
            If Form3.SwapZAxisDirectionToolStripMenuItem.Checked = True Then
                dirmask = dirmask + 4
            End If
        End If
        Form3.f6outputline1 = "$" & spmsetting & "=" & spm.ToString("#")
        Form3.f6outputline2 = "$3=" & dirmask.ToString()
        ' The mask line is always stored but is previewed only when reversal is on.
        If RevCB.Checked = True Then
            ChangesLabel.Text = Form3.f6outputline1 & vbCrLf & Form3.f6outputline2
        Else
            ChangesLabel.Text = Form3.f6outputline1
        End If
    End Sub
    Private Sub XRB_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles XRB.CheckedChanged
        updatependingchanges()
    End Sub
    Private Sub YRB_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles YRB.CheckedChanged
        updatependingchanges()
    End Sub
    Private Sub RevCB_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RevCB.CheckedChanged
        updatependingchanges()
    End Sub
    Private Sub OrigSteps_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles OrigSteps.Validated
        Try
            ' Only positive values are saved. Other text stays in the box while the stored setting
            ' is unchanged.
            If Val(OrigSteps.Text) > 0 Then
                My.Settings.rotaryorigsteps = OrigSteps.Text
            End If
        Catch ex As Exception
            OrigSteps.Text = My.Settings.rotaryorigsteps
        End Try
    End Sub
    Private Sub OrigDir_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles OrigDir.Validated
        Try
            If Val(OrigDir.Text) > 0 Then
                My.Settings.rotaryorigaxis = OrigDir.Text
            End If
        Catch ex As Exception
            OrigDir.Text = My.Settings.rotaryorigaxis
        End Try
    End Sub
End Class
