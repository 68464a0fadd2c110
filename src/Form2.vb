' Implements one reusable dialog that serves several tasks: image adjustment, laser power limits,
' feed rates, output size, the About box and registration. Load reads the form's Text and shows
' the matching panel, seeding its controls from Form1's shared fields. Later handlers write each
' edit straight back to Form1 and often call its redraw or resize routines. Form1 is disabled
' while this dialog is open and re-enabled when it closes. The registration path gathers hardware
' identifiers through WMI and a drive serial, builds a payment link from them, and stores an
' entered key in the registry.
Imports System.Management
Imports System.ComponentModel
Public Class Form2
    ''' <summary>
    ''' Height-to-width ratio of the vector drawing (maxy / maxx), set only in Load's vector branch.
    ''' Both size boxes use it when AspectLock is checked.
    ''' </summary>
    Dim dxfaspect As Single
    ''' <summary>
    ''' Filled by GetIDs, which runs only on the trial paths of Load, and read by Button9 to build
    ''' the payment link.
    ''' </summary>
    Dim hardwarePID As String
    Dim hardwareCID As String
    Dim hardwareDSN As String
    Dim hardwareHID As String
    Private Sub BrightnessTB_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BrightnessTB.ValueChanged
        ' Each slider change goes straight to Form1 and triggers adjustimage, so the preview
        ' follows the slider live.
        Label1.Text = "Brightness: " & BrightnessTB.Value
        Form1.bvalue = BrightnessTB.Value
        Form1.adjustimage()
    End Sub
    Private Sub ContrastTB_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContrastTB.ValueChanged
        Label2.Text = "Contrast: " & ContrastTB.Value
        Form1.cvalue = ContrastTB.Value
        Form1.adjustimage()
    End Sub
    Private Sub GammaTB_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles GammaTB.ValueChanged
        ' Changes made while the form is hidden are ignored, so Form1 is not touched or redrawn
        ' then.
        If Me.Visible = False Then Exit Sub
        ' The slider holds gamma times 100, so a value of 150 shows as "Gamma: 1.5".
        Label3.Text = "Gamma: " & GammaTB.Value / 100
        Form1.gvalue = GammaTB.Value
        Form1.adjustimage()
    End Sub
    Private Sub Form2_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
    End Sub
    Private Sub Form2_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Reverses what Load did: sets the flag, re-enables Form1 and returns focus to its
        ' original-image box.
        Form1.formisclosing = True
        Form1.Enabled = True
        Form1.PBOriginal.Focus()
    End Sub
    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Disabling Form1 makes this dialog act as modal, and TopMost keeps it in front of the
        ' disabled main window.
        Form1.formisclosing = False
        Form1.Enabled = False
        TopMost = True
        Panel1.Visible = False
        Panel2.Visible = False
        Panel3.Visible = False
        Panel4.Visible = False
        Panel5.Visible = False
        Panel6.Visible = False
        Panel7.Visible = False
        ' Mono validates the feed rate boxes when any panel closes, so they always hold Form1's rates.
        TextBox7.Text = Form1.FeedRate
        TextBox8.Text = Form1.FeedRate3
        TextBox9.Text = Form1.FeedRate2
        ' The form's Text chooses the task. Any title not matched below falls through to the
        ' output-size panel.
        If Me.Text = "Show HK" Then
            ShowHK()
        ElseIf Me.Text = "Adjust Image" Then
            Panel1.Visible = True
            BrightnessTB.Value = Form1.bvalue
            ContrastTB.Value = Form1.cvalue
            GammaTB.Value = Form1.gvalue
            AcceptButton = Button1
            CancelButton = Button1
        ElseIf Me.Text = "Laser Power" Then
            NumericUpDown1.Value = Form1.LaserMin
            NumericUpDown2.Value = Form1.LaserMax
            Panel2.Visible = True
            AcceptButton = Button3
            CancelButton = Button3
        ElseIf Me.Text = "Feed Rates" Then
            ' The "same rate" box starts checked only when both rates are already equal, for
            ' example 1000 and 1000. In that case the vector rate box is locked.
            If Form1.FeedRate = Form1.FeedRate3 Then CheckBox1.Checked = True Else CheckBox1.Checked = False
            If CheckBox1.Checked Then TextBox8.Enabled = False
            Panel7.Visible = True
            AcceptButton = Button12
        ElseIf Me.Text = "About" Then
            ' Any value other than 15 takes the trial path, which gathers hardware IDs and shows
            ' the register button.
            If Form1.userValid <> 15 Then
                Me.Text = "About (Trial)"
                GetIDs()
                Button7.Visible = True
            Else Button10.Visible = True : AcceptButton = Button11
            End If
            Panel4.Visible = True
            AcceptButton = Button6
            CancelButton = Button6
        ElseIf Me.Text = "RegQuick" Then
            If Form1.userValid <> 15 Then
                Me.Text = "Register"
                GetIDs()
                Button7.Visible = True
            Else Button10.Visible = True : AcceptButton = Button11
            End If
            Panel4.Visible = True
            AcceptButton = Button6
            CancelButton = Button6
            ' Skips the About panel and opens the registration panel at once.
            RegisterQuick()
        Else
            'size
            If Form1.VectorMode = True Then
                dxfaspect = Form1.maxy / Form1.maxx
                TextBox2.Text = Format(Form1.maxx, "##0.0")
                TextBox3.Text = Format(Form1.maxy, "##0.0")
                Label8.Text = ""
                Label9.Text = ""
            Else
                TextBox2.Text = Format(Form1.OutputW, "##0.0")
                TextBox3.Text = Format(Form1.OutputH, "##0.0")
                ' Resolution is divided into the size in mm to give pixels, and "#####" rounds to
                ' a whole number. For example, 100 / 0.1 shows "(1000 px)".
                Label8.Text = "(" & Format(Form1.OutputW / Form1.Resolution, "#####") & " px)"
                Label9.Text = "(" & Format(Form1.OutputH / Form1.Resolution, "#####") & " px)"
            End If
            Panel3.Visible = True
            Panel1.Visible = False
            Panel2.Visible = False
            Panel4.Visible = False
            AcceptButton = Button4
            CancelButton = Button5
        End If
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Form1.bvalue = 0.0
        Form1.cvalue = 0.0
        Form1.gvalue = 100.0
        ' Setting the sliders fires their ValueChanged handlers, which push the defaults back to
        ' Form1 and redraw. Gamma 100 means 1.0.
        BrightnessTB.Value = Form1.bvalue
        ContrastTB.Value = Form1.cvalue
        GammaTB.Value = Form1.gvalue
    End Sub
    Private Sub NumericUpDown1_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles NumericUpDown1.ValueChanged
        If Me.Visible = False Then Exit Sub
        ' Each box bounds the other, so the minimum can never be set above the maximum. Both
        ' values are also saved to application settings.
        NumericUpDown2.Minimum = NumericUpDown1.Value
        Form1.LaserMin = NumericUpDown1.Value
        My.Settings.setminpwr = NumericUpDown1.Value
    End Sub
    Private Sub NumericUpDown2_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles NumericUpDown2.ValueChanged
        If Me.Visible = False Then Exit Sub
        NumericUpDown1.Maximum = NumericUpDown2.Value
        Form1.LaserMax = NumericUpDown2.Value
        My.Settings.setmaxpwr = NumericUpDown2.Value
    End Sub
    Private Sub Button3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button3.Click
        Me.Close()
    End Sub
    Private Sub Button4_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button4.Click
        If Form1.VectorMode = False Then
            Form1.OutputW = Val(TextBox2.Text)  'width in mm
            Form1.OutputH = Val(TextBox3.Text)  'height in mm
            ' Raster sizes are stored in mm, and Form1.imagesized applies them.
            Form1.imagesized()
        Else
            ' Vector sizes become scale factors against the drawing extents, rounded to two
            ' places. For example, typing 100 with maxx 30 gives 3.33.
            Form1.dxfscalex = Decimal.Round(Val(TextBox2.Text) / Form1.maxx, 2, MidpointRounding.AwayFromZero)
            Form1.dxfscaley = Decimal.Round(Val(TextBox3.Text) / Form1.maxy, 2, MidpointRounding.AwayFromZero)
            Form1.DXFResize()
        End If
        Me.Close()
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox3.KeyDown
        ' Enter moves focus to the other size box, which raises Validating on the box being left.
        If e.KeyCode = Keys.Enter Then TextBox2.Focus()
    End Sub
    Private Sub TextBox3_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles TextBox3.Validating
        ' Cancelling keeps focus in the box until it holds a number.
        If TextBox3.Text = "" Or IsNumeric(TextBox3.Text) = False Then e.Cancel = True : Exit Sub
        If TextBox3.Text = "" Then TextBox3.Text = 100
        ' The text is compared as a number and clamped to 1 through 5000, so "6000" becomes
        ' "5000".
        If TextBox3.Text > 5000 Then TextBox3.Text = 5000
        If TextBox3.Text < 1 Then TextBox3.Text = 1
        If Form1.VectorMode = False Then
            ' DefaultAspect is width over height here: with 1.5, a height of 100 sets the width to
            ' 150.0.
            If AspectLock.Checked = True Then TextBox2.Text = Format(Val(TextBox3.Text) * Form1.DefaultAspect, "##0.0")
            Label8.Text = "(" & Format(Val(TextBox2.Text) / Form1.Resolution, "#####") & " px)"
            Label9.Text = "(" & Format(Val(TextBox3.Text) / Form1.Resolution, "#####") & " px)"
        Else
            ' Vector aspect is height over width: with maxx 200 and maxy 100, dxfaspect is 0.5, so
            ' a height of 150 gives a width of 300.0.
            If AspectLock.Checked Then TextBox2.Text = Format(Val(TextBox3.Text) / dxfaspect, "##0.0")
        End If
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox2.KeyDown
        If e.KeyCode = Keys.Enter Then TextBox3.Focus()
    End Sub
    Private Sub TextBox2_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox2.Validating
        If TextBox2.Text = "" Or IsNumeric(TextBox2.Text) = False Then e.Cancel = True : Exit Sub
        If TextBox2.Text > 5000 Then TextBox2.Text = 5000
        If TextBox2.Text < 1 Then TextBox2.Text = 1
        If Form1.VectorMode = False Then
            ' This is the inverse of the height box: with DefaultAspect 1.5, a width of 150 gives
            ' a height of 100.0.
            If AspectLock.Checked = True Then TextBox3.Text = Format(Val(TextBox2.Text) / Form1.DefaultAspect, "##0.0")
            Label8.Text = "(" & Format(Val(TextBox2.Text) / Form1.Resolution, "#####") & " px)"
            Label9.Text = "(" & Format(Val(TextBox3.Text) / Form1.Resolution, "#####") & " px)"
        Else
            If AspectLock.Checked Then TextBox3.Text = Format(Val(TextBox2.Text) * dxfaspect, "##0.0")
        End If
    End Sub
    Private Sub Button5_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button5.Click
        Me.Close()
    End Sub
    Private Sub Button6_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button6.Click
        Me.Close()
    End Sub
    Private Sub Button7_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button7.Click
        ' A value of 9 blocks registration entirely: a message is shown and the process ends.
        If Form1.userValid = 9 Then
            MessageBox.Show("Unable to register." & vbNewLine & vbNewLine & "Contact sales@vendor.example for technical assistance.", _
                            "Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Application.Exit() : End
        End If
        Panel4.Visible = False
        Panel5.Visible = True
        ' Splits hardwareIDH into eight dash-separated groups of four characters, which needs at
        ' least 32 characters.
        UserTB.Text = Form1.hardwareIDH.Substring(0, 4).ToString & "-" & Form1.hardwareIDH.Substring(4, 4).ToString & "-" & Form1.hardwareIDH.Substring(8, 4).ToString & _
                      "-" & Form1.hardwareIDH.Substring(12, 4).ToString & "-" & Form1.hardwareIDH.Substring(16, 4).ToString & "-" & Form1.hardwareIDH.Substring(20, 4).ToString & _
                      "-" & Form1.hardwareIDH.Substring(24, 4).ToString & "-" & Form1.hardwareIDH.Substring(28, 4).ToString
    End Sub
    Private Sub KeyTB_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles KeyTB.TextChanged
        ' Typing "HK" into the key box reveals the hardware ID panel.
        If KeyTB.Text = "HK" Then ShowHK()
        ' Only the length is checked here. The 32nd character typed saves the key to the registry
        ' value "Key" and ends the program so the key is read on restart.
        If KeyTB.TextLength = 32 Then
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\Classes\MSCOMMLib.lrt\CLSID", "Key", KeyTB.Text)
            MessageBox.Show("Thank you for registering." & vbNewLine & vbNewLine & "Program will now terminate, restart" & vbNewLine & "to remove trial limitations.", "Key Entered", MessageBoxButtons.OK, MessageBoxIcon.None)
            Application.Exit() : End
        End If
    End Sub
    Private Sub Button8_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button8.Click
        ' Performs the same save as typing the 32nd character, but reports a message when the
        ' length is wrong.
        If KeyTB.TextLength = 32 Then
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\Classes\MSCOMMLib.lrt\CLSID", "Key", KeyTB.Text)
            MessageBox.Show("Thank you for registering." & vbNewLine & vbNewLine & "Program will now terminate, restart" & vbNewLine & "to remove trial limitations.", "Key Entered", MessageBoxButtons.OK, MessageBoxIcon.None)
            Application.Exit() : End
        Else
            MessageBox.Show("Key code is invalid.", "Check Entry", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub
    Private Sub Button9_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button9.Click
        ' The user code and the four hardware IDs from GetIDs travel as query parameters of the
        ' payment link. The dialog closes after opening it.
        Dim mystring As String = "http://www.paypal.com/cgi-bin/webscr?item_number=" & UserTB.Text.ToString & "&on0=pid&os0=" & hardwarePID.ToString & "&on1=cid&os1=" & hardwareCID.ToString & _
                                "&on2=dsn&os2=" & hardwareDSN.ToString & " &on3=hid&os3=" & hardwareHID.ToString & "&cmd=_s-xclick&hosted_button_id=YOUR_BUTTON_ID"
        ' Mono on Linux opens no URL itself; xdg-open gets it as one argument (it holds a space).
        If Type.GetType("Mono.Runtime") IsNot Nothing Then Process.Start("xdg-open", """" & mystring & """") Else Process.Start(mystring)
        Me.Close()
    End Sub
    Private Sub Button10_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button10.Click
        ' Button10 is made visible only for a registered user (userValid 15), and shows the
        ' hardware ID panel.
        ShowHK()
    End Sub
    Private Sub Button11_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button11.Click
        Me.Close()
    End Sub
    Private Sub ShowHK()
        Dim x, y, z As Integer
        Panel5.Visible = False
        Panel4.Visible = False
        Panel6.Visible = True
        Panel6.BringToFront()
        ' Repaints now so the panel is visible before the slower queries below run.
        Refresh()
        ' With the dongle option checked, only the chip ID is shown and the WMI queries are
        ' skipped. The loop overwrites z for each device, so z keeps the last device's ID, or 0
        ' when there are none or an error is swallowed.
        If Form1.SecurityDongleToolStripMenuItem.Checked = True Then
            Try
                FTChipID.ChipID.GetNumDevices(y)
                If y > 0 Then
                    For x = 0 To y - 1
                        FTChipID.ChipID.GetDeviceChipID(x, z)
                    Next
                End If
            Catch tx As FTChipID.ChipIDException
            End Try
            TextBox6.Text = z.ToString
            Exit Sub
        End If
        ' Each source has its own Try, so one failing query writes a FAILED line and the rest
        ' still run.
        Try
            Using searcher As New System.Management.ManagementObjectSearcher("SELECT ProcessorId FROM Win32_Processor")
                For Each MO As System.Management.ManagementBaseObject In searcher.Get()
                    ' This line assigns rather than appends, so it resets the box. Later sections
                    ' append beneath it.
                    TextBox6.Text = "PID: " & MO("ProcessorId").ToString & vbCrLf
                Next
            End Using
        Catch ewx As Exception
            TextBox6.Text = "FAILED - ProcessorID" & vbCrLf
        End Try
        Try
            Using searcher As New System.Management.ManagementObjectSearcher("SELECT SerialNumber FROM Win32_BIOS")
                For Each MO As System.Management.ManagementBaseObject In searcher.Get()
                    TextBox6.AppendText("CID: " & (MO("SerialNumber") + vbCrLf))
                Next
            End Using
        Catch ewx As Exception
            TextBox6.AppendText("FAILED - MotherboardSN" & vbCrLf)
        End Try
        Try
            Using searcher As New System.Management.ManagementObjectSearcher("SELECT SerialNumber FROM Win32_DiskDrive")
                For Each MO As System.Management.ManagementBaseObject In searcher.Get()
                    TextBox6.AppendText("DSN: " & (MO("SerialNumber") + vbCrLf))
                Next
            End Using
        Catch ewx As Exception
            TextBox6.AppendText("FAILED - DriveID" & vbCrLf)
        End Try
        Try
            Dim fso, whichdrive
            ' Late-bound COM call that reads the volume serial of the drive holding the program's
            ' startup folder.
            fso = CreateObject("Scripting.FileSystemObject")
            whichdrive = fso.GetDrive(fso.GetDriveName(Application.StartupPath))
            If whichdrive.IsReady Then TextBox6.AppendText("HID: " + (whichdrive.SerialNumber).ToString & vbCrLf) Else TextBox6.AppendText("FAILED - Drive not ready!" & vbCrLf)
        Catch ewx As Exception
            TextBox6.AppendText("FAILED - DriveSN" & vbCrLf)
        End Try
    End Sub
    ''' <summary>
    ''' Collects the same four identifiers as ShowHK, but into fields instead of the text box. Any
    ''' failure stores "FAILED" for that identifier.
    ''' </summary>
    Private Sub GetIDs()
        Try
            Using searcher As New System.Management.ManagementObjectSearcher("SELECT ProcessorId FROM Win32_Processor")
                For Each MO As System.Management.ManagementBaseObject In searcher.Get()
                    ' When several rows are returned, the last row's value is kept.
                    hardwarePID = MO("ProcessorId").ToString
                Next
            End Using
        Catch wx As Exception
            hardwarePID = "FAILED"
        End Try
        Try
            Using searcher As New System.Management.ManagementObjectSearcher("SELECT SerialNumber FROM Win32_BIOS")
                For Each MO As System.Management.ManagementBaseObject In searcher.Get()
                    hardwareCID = MO("SerialNumber").ToString
                Next
            End Using
        Catch wx As Exception
            hardwareCID = "FAILED"
        End Try
        Try
            Using searcher As New System.Management.ManagementObjectSearcher("SELECT SerialNumber FROM Win32_DiskDrive")
                ' Keeps the first non-empty disk serial, unlike the processor and BIOS loops,
                ' which keep the last.
                hardwareDSN = ""
                For Each MO As System.Management.ManagementBaseObject In searcher.Get()
                    If hardwareDSN = "" Then hardwareDSN = MO("SerialNumber").ToString
                Next
            End Using
        Catch wx As Exception
            hardwareDSN = "FAILED"
        End Try
        Try
            Dim fso, whichdrive
            fso = CreateObject("Scripting.FileSystemObject")
            whichdrive = fso.GetDrive(fso.GetDriveName(Application.StartupPath))
            If whichdrive.IsReady Then hardwareHID = (whichdrive.SerialNumber).ToString Else hardwareHID = "FAILED"
        Catch wx As Exception
            hardwareHID = "FAILED"
        End Try
    End Sub
    ''' <summary>
    ''' Does the same as Button7 and is called from Load for the "RegQuick" title.
    ''' </summary>
    Private Sub RegisterQuick()
        If Form1.userValid = 9 Then
            MessageBox.Show("Unable to register." & vbNewLine & vbNewLine & "Contact sales@vendor.example for technical assistance.", _
                            "Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Application.Exit() : End
        End If
        Panel4.Visible = False
        Panel5.Visible = True
        UserTB.Text = Form1.hardwareIDH.Substring(0, 4).ToString & "-" & Form1.hardwareIDH.Substring(4, 4).ToString & "-" & Form1.hardwareIDH.Substring(8, 4).ToString & _
                      "-" & Form1.hardwareIDH.Substring(12, 4).ToString & "-" & Form1.hardwareIDH.Substring(16, 4).ToString & "-" & Form1.hardwareIDH.Substring(20, 4).ToString & _
                      "-" & Form1.hardwareIDH.Substring(24, 4).ToString & "-" & Form1.hardwareIDH.Substring(28, 4).ToString
    End Sub
    Private Sub Button12_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button12.Click
        Me.Close()
    End Sub
    Private Sub TextBox7_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles TextBox7.Validating
        ' Invalid input reverts to Form1's current rate and keeps focus. Valid input is clamped to
        ' 1 through 20000 and stored immediately.
        If TextBox7.Text = "" Or IsNumeric(TextBox7.Text) = False Then TextBox7.Text = Form1.FeedRate : e.Cancel = True : Exit Sub
        If TextBox7.Text > 20000 Then TextBox7.Text = 20000
        If TextBox7.Text < 1 Then TextBox7.Text = 1
        Form1.FeedRate = Val(TextBox7.Text)
        ' While the rates are linked, the engraving rate also sets the vector rate, both the text
        ' and Form1.FeedRate3.
        If CheckBox1.Checked Then TextBox8.Text = TextBox7.Text : Form1.FeedRate3 = Val(TextBox7.Text)
    End Sub
    Private Sub TextBox8_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles TextBox8.Validating
        If TextBox8.Text = "" Or IsNumeric(TextBox8.Text) = False Then TextBox8.Text = Form1.FeedRate3 : e.Cancel = True : Exit Sub
        If TextBox8.Text > 20000 Then TextBox8.Text = 20000
        If TextBox8.Text < 1 Then TextBox8.Text = 1
        Form1.FeedRate3 = Val(TextBox8.Text)
    End Sub
    ''' <summary>
    ''' Rapid rate, with the same revert and 1 through 20000 clamp as the other two rate boxes.
    ''' </summary>
    Private Sub TextBox9_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles TextBox9.Validating 'rapid speed
        If TextBox9.Text = "" Or IsNumeric(TextBox9.Text) = False Then TextBox9.Text = Form1.FeedRate2 : e.Cancel = True : Exit Sub
        If TextBox9.Text > 20000 Then TextBox9.Text = 20000
        If TextBox9.Text < 1 Then TextBox9.Text = 1
        Form1.FeedRate2 = Val(TextBox9.Text)
    End Sub
    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CheckBox1.CheckedChanged
        ' Unchecking only re-enables the vector box. The current values stay as they are.
        If CheckBox1.Checked = False Then TextBox8.Enabled = True : Exit Sub
        ' Checking copies the engraving rate to the vector rate, both the text and Form1.FeedRate3.
        TextBox8.Text = TextBox7.Text : Form1.FeedRate3 = Val(TextBox7.Text) : TextBox8.Enabled = False
    End Sub
End Class
