Imports System.Drawing.Printing
Imports System.IO
Imports System.Management
Imports System.Security.Cryptography
Imports System.Text
Imports Microsoft.Win32
Imports CsPotrace
Imports System.Runtime.InteropServices

Partial Public Class Form1
    Inherits Form

    ''' <summary>
    ''' Copies every persisted setting from My.Settings into the form's working fields, into
    ''' controls on Form2, Form3 and Form5, and into the Checked state of this form's menu items and
    ''' toolbar buttons, so the interface shows the saved state. LaserMin and LaserMax are read
    ''' before they are pushed into Form2's NumericUpDown controls, so reading must come first.
    ''' My.Forms returns each form's default instance and creates it if it does not exist yet.
    ''' </summary>
    Private Sub LoadSettings()
        'This Sub loads the saved application settings
        FeedRate = CInt(My.Settings.setfeed)
        ' CInt rounds a fractional stored value to the nearest integer, with halves going to the
        ' even neighbour, so 2.5 becomes 2 and 3.5 becomes 4.
        FeedRate2 = CInt(My.Settings.setfeed2)
        FeedRate3 = CInt(My.Settings.setfeed3)
        LaserMin = My.Settings.setminpwr
        LaserMax = My.Settings.setmaxpwr
        Resolution = My.Settings.setres
        Threshold = My.Settings.setthres
        LaserPower = My.Settings.laserpower
        PulseTime = My.Settings.pulsetime
        My.Forms.Form3.DefaultPort = My.Settings.port
        My.Forms.Form3.DefaultBaud = My.Settings.baud
        ' Setting NumericUpDown.Value outside that control's Minimum..Maximum range throws
        ' ArgumentOutOfRangeException, so a saved power value must fit the range configured on
        ' Form2.
        My.Forms.Form2.NumericUpDown1.Value = LaserMin
        My.Forms.Form2.NumericUpDown2.Value = LaserMax
        StepSize = My.Settings.stepsize
        'Set some Gcode generator defaults
        bvalue = 0
        cvalue = 0
        gvalue = 100
        ' The auto zoom menu item and toolbar button mirror one flag, so both are set together to
        ' keep menu and toolbar in agreement.
        If My.Settings.setzoom Then
            AutoZoomToolStripMenuItem1.Checked = True
            ToolStripButton9.Checked = True
        Else
            AutoZoomToolStripMenuItem1.Checked = False
            ToolStripButton9.Checked = False
        End If

        ' Only the value 0 selects the black and white mode; any other stored value, not just 1,
        ' falls to grayscale. The dithered menu item and ToolStripButton4 are cleared in both
        ' branches, so loading never leaves dithering checked.
        If My.Settings.setmode = 0 Then
            'BW or BW dither
            BW1bitToolStripMenuItem.Checked = True
            DitheredToolStripMenuItem.Checked = False
            GrayscaleToolStripMenuItem.Checked = False
            ToolStripButton3.Checked = True
            ToolStripButton4.Checked = False
            ToolStripButton5.Checked = False
        Else
            'grayscale
            BW1bitToolStripMenuItem.Checked = False
            DitheredToolStripMenuItem.Checked = False
            GrayscaleToolStripMenuItem.Checked = True
            ToolStripButton3.Checked = False
            ToolStripButton4.Checked = False
            ToolStripButton5.Checked = True
        End If


        If My.Settings.photomode Then
            PhotoModeToolStripMenuItem.Checked = True
        Else
            PhotoModeToolStripMenuItem.Checked = False
        End If

        ' A true setzscan selects diagonal scanning and false selects horizontal, and each branch
        ' sets the two toolbar buttons and the two menu items so exactly one of each pair is
        ' checked.
        If My.Settings.setzscan Then
            'diagonal scan
            ToolStripButton6.Checked = False
            ToolStripButton7.Checked = True
            DiagonalEngravingToolStripMenuItem.Checked = True
            HorizontalScanningToolStripMenuItem.Checked = False
        Else
            'horizontal scan
            ToolStripButton6.Checked = True
            ToolStripButton7.Checked = False
            DiagonalEngravingToolStripMenuItem.Checked = False
            HorizontalScanningToolStripMenuItem.Checked = True
        End If


        If My.Settings.setskip Then
            SkipBlankLinesToolStripMenuItem.Checked = True
        Else
            SkipBlankLinesToolStripMenuItem.Checked = False
        End If

        ' Center origin and corner start are kept opposite each other, so exactly one of the two
        ' is checked after loading.
        If My.Settings.centerorigin Then
            CenterOriginToolStripMenuItem.Checked = True
            CornerStartPointToolStripMenuItem.Checked = False
        Else
            CenterOriginToolStripMenuItem.Checked = False
            CornerStartPointToolStripMenuItem.Checked = True
        End If

        ' The corner flags are tested in the order lower right, upper left, upper right, so if
        ' more than one is true the first match wins; when none is true the lower left item is
        ' used. Each branch sets all four items, so exactly one corner ends up checked.
        If My.Settings.lrorigin Then
            LowerLeftDefaultToolStripMenuItem.Checked = False
            LowerRightToolStripMenuItem.Checked = True
            UpperLeftToolStripMenuItem.Checked = False
            UpperRightToolStripMenuItem.Checked = False
        ElseIf My.Settings.ulorigin Then
            LowerLeftDefaultToolStripMenuItem.Checked = False
            LowerRightToolStripMenuItem.Checked = False
            UpperLeftToolStripMenuItem.Checked = True
            UpperRightToolStripMenuItem.Checked = False
        ElseIf My.Settings.urorigin Then
            LowerLeftDefaultToolStripMenuItem.Checked = False
            LowerRightToolStripMenuItem.Checked = False
            UpperLeftToolStripMenuItem.Checked = False
            UpperRightToolStripMenuItem.Checked = True
        Else
            LowerLeftDefaultToolStripMenuItem.Checked = True
            LowerRightToolStripMenuItem.Checked = False
            UpperLeftToolStripMenuItem.Checked = False
            UpperRightToolStripMenuItem.Checked = False
        End If

        If My.Settings.cncmode Then
            LaserEnableZAxisToolStripMenuItem.Checked = True
        Else
            LaserEnableZAxisToolStripMenuItem.Checked = False
        End If

        If My.Settings.m30 Then
            EndProgramM30ToolStripMenuItem.Checked = True
        Else
            EndProgramM30ToolStripMenuItem.Checked = False
        End If

        ' Values 1 to 5 select the matching Form5 radio button; any other value matches no case
        ' and leaves Form5's radio buttons as they already were. Only case 5 also restores the
        ' stored X and Y sizes.
        Select Case My.Settings.sketchs
            Case 1
                My.Forms.Form5.RadioButton1.Checked = True
            Case 2
                My.Forms.Form5.RadioButton2.Checked = True
            Case 3
                My.Forms.Form5.RadioButton3.Checked = True
            Case 4
                My.Forms.Form5.RadioButton4.Checked = True
            Case 5
                My.Forms.Form5.RadioButton5.Checked = True
                ' These NumericUpDown assignments throw if the stored sizes fall outside the
                ' controls' configured ranges.
                My.Forms.Form5.SXSize.Value = My.Settings.sketchx
                My.Forms.Form5.SYSize.Value = My.Settings.sketchy
        End Select

        If My.Settings.sketchfilled Then
            SketchFilledToolStripMenuItem.Checked = True
        Else
            SketchFilledToolStripMenuItem.Checked = False
        End If

        If My.Settings.pseudofilled Then
            SketchPseudoFilledToolStripMenuItem.Checked = True
        Else
            SketchPseudoFilledToolStripMenuItem.Checked = False
        End If

        If My.Settings.hatchvert Then
            VerticalLinesToolStripMenuItem.Checked = True
        Else
            VerticalLinesToolStripMenuItem.Checked = False
        End If

        If My.Settings.xhatch Then
            CrossHatchToolStripMenuItem.Checked = True
        Else
            CrossHatchToolStripMenuItem.Checked = False
        End If

        If My.Settings.hatchdiag Then
            DiagonalLinesToolStripMenuItem.Checked = True
        Else
            DiagonalLinesToolStripMenuItem.Checked = False
        End If

        If My.Settings.hatchoutline Then
            ExcludeOutlineToolStripMenuItem.Checked = True
        Else
            ExcludeOutlineToolStripMenuItem.Checked = False
        End If

        If My.Settings.hatchnarrow Then
            NarrowSpacingToolStripMenuItem.Checked = True
        Else
            NarrowSpacingToolStripMenuItem.Checked = False
        End If

        If My.Settings.hatchwide Then
            WideSpacingToolStripMenuItem.Checked = True
        Else
            WideSpacingToolStripMenuItem.Checked = False
        End If

        If My.Settings.hatchcustom Then
            CustomSpacingToolStripMenuItem.Checked = True
        Else
            CustomSpacingToolStripMenuItem.Checked = False
        End If

        ' The raw text is shown unchanged, while Val reads only the leading number and stops at
        ' the first character it cannot use, so "2.5mm" gives 2.5 and text with no leading digits
        ' gives 0. Val always takes a period as the decimal separator, whatever the culture.
        hatchcustomspacingvalue.Text = My.Settings.hatchcustomvalue
        hatchcustomval = CSng(Val(My.Settings.hatchcustomvalue))

        If My.Settings.bidirectional Then
            BiDirectionalScanningToolStripMenuItem.Checked = True
        Else
            BiDirectionalScanningToolStripMenuItem.Checked = False
        End If

        If My.Settings.relocateorigin Then
            RelocateOriginToolStripMenuItem.Checked = True
        Else
            RelocateOriginToolStripMenuItem.Checked = False
        End If

        If My.Settings.overscan Then
            OverScanToolStripMenuItem.Checked = True
        Else
            OverScanToolStripMenuItem.Checked = False
        End If

        If My.Settings.revdxfpaths Then
            ReverseDXFPathsToolStripMenuItem.Checked = True
        Else
            ReverseDXFPathsToolStripMenuItem.Checked = False
        End If

        If My.Settings.revdxfseg Then
            ReverseDXFSegmentsToolStripMenuItem.Checked = True
        Else
            ReverseDXFSegmentsToolStripMenuItem.Checked = False
        End If

        If My.Settings.dxfoptimize Then
            DXFOptimizerToolStripMenuItem.Checked = True
        Else
            DXFOptimizerToolStripMenuItem.Checked = False
        End If

        If My.Settings.dxfoptrev Then
            AllowReverseToolStripMenuItem.Checked = True
        Else
            AllowReverseToolStripMenuItem.Checked = False
        End If

        If My.Settings.dxfoptstart Then
            ChangeStartPointToolStripMenuItem.Checked = True
        Else
            ChangeStartPointToolStripMenuItem.Checked = False
        End If

        If My.Settings.dxfoverrideunits Then
            OverrideDXFUnitsToolStripMenuItem.Checked = True
        Else
            OverrideDXFUnitsToolStripMenuItem.Checked = False
        End If

        If My.Settings.dxfoverrideforced Then
            ForceConversionToolStripMenuItem.Checked = True
        Else
            ForceConversionToolStripMenuItem.Checked = False
        End If

        If My.Settings.velocitymode Then
            VelocityModeToolStripMenuItem.Checked = True
        Else
            VelocityModeToolStripMenuItem.Checked = False
        End If

        If My.Settings.donglemode Then
            SecurityDongleToolStripMenuItem.Checked = True
        Else
            SecurityDongleToolStripMenuItem.Checked = False
        End If

        If My.Settings.centerabs Then
            AbsoluteToolStripMenuItem.Checked = True
        Else
            AbsoluteToolStripMenuItem.Checked = False
        End If

        If My.Settings.gbrunits Then
            GBRMetricUnitsToolStripMenuItem.Checked = True
        Else
            GBRMetricUnitsToolStripMenuItem.Checked = False
        End If

        ' Stored values 0 to 6 map in order onto ToolStripMenuItem3 to ToolStripMenuItem9, with
        ' exactly one item checked. For example, 2 checks only ToolStripMenuItem5. A value outside
        ' 0 to 6 matches no case and leaves all seven items unchanged.
        Select Case My.Settings.gbrzeros
            Case 0
                ToolStripMenuItem3.Checked = True
                ToolStripMenuItem4.Checked = False
                ToolStripMenuItem5.Checked = False
                ToolStripMenuItem6.Checked = False
                ToolStripMenuItem7.Checked = False
                ToolStripMenuItem8.Checked = False
                ToolStripMenuItem9.Checked = False
            Case 1
                ToolStripMenuItem3.Checked = False
                ToolStripMenuItem4.Checked = True
                ToolStripMenuItem5.Checked = False
                ToolStripMenuItem6.Checked = False
                ToolStripMenuItem7.Checked = False
                ToolStripMenuItem8.Checked = False
                ToolStripMenuItem9.Checked = False
            Case 2
                ToolStripMenuItem3.Checked = False
                ToolStripMenuItem4.Checked = False
                ToolStripMenuItem5.Checked = True
                ToolStripMenuItem6.Checked = False
                ToolStripMenuItem7.Checked = False
                ToolStripMenuItem8.Checked = False
                ToolStripMenuItem9.Checked = False
            Case 3
                ToolStripMenuItem3.Checked = False
                ToolStripMenuItem4.Checked = False
                ToolStripMenuItem5.Checked = False
                ToolStripMenuItem6.Checked = True
                ToolStripMenuItem7.Checked = False
                ToolStripMenuItem8.Checked = False
                ToolStripMenuItem9.Checked = False
            Case 4
                ToolStripMenuItem3.Checked = False
                ToolStripMenuItem4.Checked = False
                ToolStripMenuItem5.Checked = False
                ToolStripMenuItem6.Checked = False
                ToolStripMenuItem7.Checked = True
                ToolStripMenuItem8.Checked = False
                ToolStripMenuItem9.Checked = False
            Case 5
                ToolStripMenuItem3.Checked = False
                ToolStripMenuItem4.Checked = False
                ToolStripMenuItem5.Checked = False
                ToolStripMenuItem6.Checked = False
                ToolStripMenuItem7.Checked = False
                ToolStripMenuItem8.Checked = True
                ToolStripMenuItem9.Checked = False
            Case 6
                ToolStripMenuItem3.Checked = False
                ToolStripMenuItem4.Checked = False
                ToolStripMenuItem5.Checked = False
                ToolStripMenuItem6.Checked = False
                ToolStripMenuItem7.Checked = False
                ToolStripMenuItem8.Checked = False
                ToolStripMenuItem9.Checked = True
        End Select

        If My.Settings.gbrskip Then
            SkipBlankApertureToolStripMenuItem.Checked = True
        Else
            SkipBlankApertureToolStripMenuItem.Checked = False
        End If

        If My.Settings.gbrignoreap Then
            IgnoreAperture.Checked = True
        Else
            IgnoreAperture.Checked = False
        End If

        If My.Settings.gbrdrill Then
            GBRLoadDrill.Checked = True
        Else
            GBRLoadDrill.Checked = False
        End If

        If My.Settings.silentmode Then
            SilentModeToolStripMenuItem.Checked = True
        Else
            SilentModeToolStripMenuItem.Checked = False
        End If

        If My.Settings.dxfdeldupe Then
            DeleteDuplicatesToolStripMenuItem.Checked = True
        Else
            DeleteDuplicatesToolStripMenuItem.Checked = False
        End If

        If My.Settings.dxfadvjoin Then
            AdvancedAutoJoinToolStripMenuItem.Checked = True
        Else
            AdvancedAutoJoinToolStripMenuItem.Checked = False
        End If

        If My.Settings.dxfcolorfeed Then
            DXFColorsForFeedRateToolStripMenuItem.Checked = True
        Else
            DXFColorsForFeedRateToolStripMenuItem.Checked = False
        End If

        If My.Settings.dxfusecolors Then
            UseLayersToolStripMenuItem.Checked = True
        Else
            UseLayersToolStripMenuItem.Checked = False
        End If

        If My.Settings.rapidblank Then
            RapidBlankToolStripMenuItem.Checked = True
        Else
            RapidBlankToolStripMenuItem.Checked = False
        End If

        If My.Settings.vectorfeed Then
            VectorFeedRateToolStripMenuItem.Checked = True
        Else
            VectorFeedRateToolStripMenuItem.Checked = False
        End If

        If My.Settings.vfxyswap Then
            SwapXYToolStripMenuItem.Checked = True
        Else
            SwapXYToolStripMenuItem.Checked = False
        End If
        ' The vector feed rate percentage and the absolute value are held in fields for later use
        ' and also written into their text boxes, so the shown text and the field start equal.
        vfrp = My.Settings.vfrp
        VFRPercentage.Text = vfrp.ToString
        abscpav = My.Settings.abspca
        AbsCPA.Text = abscpav.ToString
        If My.Settings.vfrlaser Then
            LaserPowerVFRToolStripMenuItem.Checked = True
        Else
            LaserPowerVFRToolStripMenuItem.Checked = False
        End If

        If My.Settings.adjpctabs Then
            UseAbsoluteToolStripMenuItem.Checked = True
        Else
            UseAbsoluteToolStripMenuItem.Checked = False
        End If

        If My.Settings.dxfskipminpower Then
            SkipMinimumPowerToolStripMenuItem.Checked = True
        Else
            SkipMinimumPowerToolStripMenuItem.Checked = False
        End If

        If My.Settings.dxfskipbulge Then
            IgnoreBulgesToolStripMenuItem.Checked = True
        Else
            IgnoreBulgesToolStripMenuItem.Checked = False
        End If

        If My.Settings.skipsketcht Then
            SkipSketchTemplateToolStripMenuItem.Checked = True
        Else
            SkipSketchTemplateToolStripMenuItem.Checked = False
        End If

        If My.Settings.antialias Then
            AntiAliasDisplayToolStripMenuItem.Checked = True
        Else
            AntiAliasDisplayToolStripMenuItem.Checked = False
        End If

        If My.Settings.displayforcedon Then
            KeepDisplayOnToolStripMenuItem.Checked = True
        Else
            KeepDisplayOnToolStripMenuItem.Checked = False
        End If
        ' This test runs after the menu item has been set from the setting. Including
        ' ES_CONTINUOUS makes the display and system requirement last until another
        ' SetThreadExecutionState call changes it. Insomnia mode is disabled while this is active.
        ' When the item is unchecked nothing is called here, so the thread's execution state is
        ' left as it was.
        If KeepDisplayOnToolStripMenuItem.Checked Then
            SetThreadExecutionState(EXECUTION_STATE.ES_DISPLAY_REQUIRED Or EXECUTION_STATE.ES_SYSTEM_REQUIRED Or EXECUTION_STATE.ES_CONTINUOUS)
            InsomniaModeToolStripMenuItem.Enabled = False
        End If
        If My.Settings.sketchcombinepaths Then
            ToolStripButton33.Checked = True
        Else
            ToolStripButton33.Checked = False
        End If

        convertpdfpath = My.Settings.convertpdfpath
        ' The cooldown setting is kept in mpdelay and echoed into ToolStripTextBox2, so the field
        ' and the box start with the same value.
        mpdelay = My.Settings.cooldown
        ToolStripTextBox2.Text = mpdelay.ToString

        ' The status label is set to Ready only at the end, after every setting has been applied
        ' without an exception.
        ToolStripStatusLabel.Text = "Ready"
    End Sub


    ''' <summary>
    ''' The menu item here and ToolStripButton15 below both run the same ControlLaser routine, so
    ''' either entry point behaves identically.
    ''' </summary>
    Private Sub ControlLaserToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ControlLaserToolStripMenuItem.Click
        ControlLaser()
    End Sub

    Private Sub ToolStripButton15_Click(sender As Object, e As EventArgs) Handles ToolStripButton15.Click
        ControlLaser()
    End Sub
    ''' <summary>
    ''' Builds a machine fingerprint by joining the processor ID text with the hex drive serial from
    ''' GetDriveSerialNumber, then stores its MD5 as 32 lowercase hex characters in hardwareIDH. If
    ''' the machine reports several processors, each loop pass overwrites cpuID, so only the last
    ''' one counts. If the query returns no rows, cpuID stays empty and only the drive serial is
    ''' hashed. GetRegKeys writes hardwareIDH on first run, so this must run before it.
    ''' </summary>
    Private Sub GetHardwareID()
        'this Sub gets the system serial number and processor ID
        Dim cpuID As String = ""
        Dim driveID As String = ""
        Try
            Dim processorId As String
            Dim query = "SELECT ProcessorId FROM Win32_Processor"
            Using searcher = New ManagementObjectSearcher(query)

                For Each item In searcher.Get()

                    processorId = item("ProcessorId").ToString()
                    cpuID = processorId
                Next
            End Using
        Catch ex As Exception
            ' If the management query throws, this fixed string stands in for the processor ID so
            ' that a hash can still be produced.
            cpuID = "6bd10aa03331bf00ba20e1"
        End Try
        driveID = GetDriveSerialNumber().ToString
        Dim finalHWID = (cpuID + driveID)

        ' The Using block disposes the MD5 instance once the hash string has been built.
        Using md5Hash As MD5 = MD5.Create()
            hardwareIDH = GetMd5Hash(md5Hash, finalHWID)
        End Using

    End Sub

    ''' <summary>
    ''' Reads the volume serial number of the drive that holds the application's startup folder,
    ''' through the late-bound Scripting.FileSystemObject COM object. The Int32 is formatted with
    ''' "X2", which gives uppercase hex of at least two digits. A negative serial prints as its full
    ''' 32-bit two's complement, so a drive that is not ready gives -1, which formats as "FFFFFFFF".
    ''' </summary>
    Function GetDriveSerialNumber() As String
        Dim serial As Int32
        Dim objFSO = CreateObject("Scripting.FileSystemObject")


        Dim vol As Object
        ' CreateObject and the GetDrive lookup sit outside the Try block, so a failure in either
        ' one propagates to the caller instead of falling back.
        vol = objFSO.GetDrive(objFSO.GetDriveName(Application.StartupPath))
        Try
            With vol
                If .IsReady Then
                    serial = .SerialNumber

                Else
                    serial = -1
                End If
            End With
        Catch ex As Exception
            serial = "541679"
        End Try
        Return serial.ToString("X2")
    End Function
    ''' <summary>
    ''' Shared helper that hashes the UTF-8 bytes of the input with the MD5 instance passed in. The
    ''' caller owns that instance and disposes it.
    ''' </summary>
    Public Shared Function GetMd5Hash(ByVal md5Hash As MD5, ByVal input As String) As String
        'compute md5 hash of the input string
        ' Convert the input string to a byte array and compute the hash.
        Dim data As Byte() = md5Hash.ComputeHash(Encoding.UTF8.GetBytes(input))

        ' Create a new Stringbuilder to collect the bytes
        ' and create a string.
        Dim sBuilder As New StringBuilder()

        ' Loop through each byte of the hashed data
        ' and format each one as a hexadecimal string.
        Dim i As Integer
        ' MD5 always yields 16 bytes, and "x2" writes each as two lowercase hex digits with a
        ' leading zero (byte 10 becomes "0a"), so the result is always 32 characters.
        For i = 0 To data.Length - 1
            sBuilder.Append(data(i).ToString("x2"))
        Next i

        ' Return the hexadecimal string.
        Return sBuilder.ToString()
    End Function
    ''' <summary>
    ''' On first run, when the subkey is absent, creates the CLSID and CurVer subkeys and writes the
    ''' current hardwareIDH as Serial, together with a default Key and a version value. After that,
    ''' every run reads the stored values. Because Serial is written only once, later runs read the
    ''' originally stored fingerprint rather than the current one. GetValue returns the "-1" default
    ''' when a value name is missing.
    ''' </summary>
    Private Sub GetRegKeys()
        'this Sub retrieves or creates registry keys for licensing key and hardware key(user HW key)
        If My.Computer.Registry.CurrentUser.OpenSubKey("SOFTWARE\\Classes\\MSCOMMLib.lrt") Is Nothing Then
            My.Computer.Registry.CurrentUser.CreateSubKey("SOFTWARE\\Classes\\MSCOMMLib.lrt\CLSID")
            My.Computer.Registry.CurrentUser.CreateSubKey("SOFTWARE\\Classes\\MSCOMMLib.lrt\CurVer")
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\Classes\MSCOMMLib.lrt\CLSID", "Serial", hardwareIDH.ToString())
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\Classes\MSCOMMLib.lrt\CLSID", "Key", "84b8026b3f5e6dcfb29e82e0b0b0f386")
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\Classes\MSCOMMLib.lrt\CurVer", "Default", "1.4")
            ' Both values are read back from the registry rather than copied from memory, so the
            ' first-run path fills userKey and userHWK the same way as later runs.
            userKey = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\Classes\MSCOMMLib.lrt\CLSID", "Key", "-1")
            userHWK = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\Classes\MSCOMMLib.lrt\CLSID", "Serial", "-1")
        Else
            userKey = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\Classes\MSCOMMLib.lrt\CLSID", "Key", "-1")
            userHWK = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\Classes\MSCOMMLib.lrt\CLSID", "Serial", "-1")
            ' SubKey is read only on this path, so on first run userSubKey keeps whatever value it
            ' already had.
            userSubKey = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\Classes\MSCOMMLib.lrt\CLSID", "SubKey", "-1")
        End If
    End Sub
    ''' <summary>
    ''' Rearranges userHWK as eight 4-character blocks, numbered 0 to 7 by start offset divided by
    ''' 4, into the order 3,6,2,4,7,1,5,0 with the separators Q,X,Z,K,V,W,J between them, giving 39
    ''' characters. It then MD5-hashes that text into userKeyH. userHWK must be at least 32
    ''' characters, because the block at offset 28 reads characters 28 to 31. The 32-character hash
    ''' from GetHardwareID fits, but the "-1" registry default would make Substring throw
    ''' ArgumentOutOfRangeException.
    ''' </summary>
    Private Sub GetCodedKey()
        Dim codedKey = userHWK.Substring(12, 4) & "Q" & userHWK.Substring(24, 4) & "X" & userHWK.Substring(8, 4) & "Z" & userHWK.Substring(16, 4) & "K" & userHWK.Substring(28, 4) & "V" & userHWK.Substring(4, 4) & "W" & userHWK.Substring(20, 4) & "J" & userHWK.Substring(0, 4)
        Using md5Hash As MD5 = MD5.Create()
            userKeyH = GetMd5Hash(md5Hash, codedKey)
        End Using
    End Sub
    ''' <summary>
    ''' Asks the FTChipID library for the number of attached devices and reads the chip ID of each
    ''' index into chipID. Every pass overwrites the same field, so only the last device's ID
    ''' remains. With zero devices chipID is left unchanged.
    ''' </summary>
    Private Sub GetFTID()
        'checks for FTDI IDs of board's CPU

        Dim i As Integer

        Dim nDevices As Integer

        ' Only ChipIDException is caught, and it is ignored, so chipID keeps its earlier value;
        ' any other exception type propagates to the caller.
        Try
            ' Get number of devices
            FTChipID.ChipID.GetNumDevices(nDevices)

            If nDevices > 0 Then
                ' Loop through and get the Chip ID for each device
                For i = 0 To nDevices - 1
                    FTChipID.ChipID.GetDeviceChipID(i, chipID)
                Next

            End If

        Catch ex As FTChipID.ChipIDException

        End Try
    End Sub
End Class
