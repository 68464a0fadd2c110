' Startup handler of the main form: it keeps the system awake, picks a UI language from the thread
' culture or a saved override, ticks the matching menu item, and loads language and profile lines
' from text files beside the executable. It then builds a hardware identity hash, either from a
' chip ID when the dongle option is checked or from GetHardwareID. It reads stored registration
' values with GetRegKeys and settles userValid, or prompts for a key, writes it to HKCU and ends
' the process. userValid then decides the timer, the save controls and the window title. Finally,
' a first command-line argument starting with C moves a registered run into controller mode.
Imports System.IO
Imports System.Threading
Imports System.Security.Cryptography


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' *******************************************************************Load languages & setup checkboxes *******************************************************************
        Dim args() As String
        ' ES_CONTINUOUS makes the ES_SYSTEM_REQUIRED request persist until another call with
        ' ES_CONTINUOUS changes it, so the machine is kept from idle sleep for the rest of the run
        ' rather than for a single reset of the idle timer.
        SetThreadExecutionState(EXECUTION_STATE.ES_SYSTEM_REQUIRED Or EXECUTION_STATE.ES_CONTINUOUS)

        Dim mycultureinfo As String
        ' Takes the first two letters of the culture name, so "fr-CA" and "fr-FR" both give "fr".
        ' This must run before the culture is forced to en-US further down, or every machine would
        ' resolve to English.
        mycultureinfo = Strings.Left(System.Threading.Thread.CurrentThread.CurrentCulture.ToString, 2)
        ' A non-empty saved override wins over the detected culture and clears the Automatic menu
        ' check. An empty override keeps the detected code and marks Automatic as checked.
        If My.Settings.langoverride <> "" Then
            mycultureinfo = My.Settings.langoverride
            AutomaticToolStripMenuItem.Checked = False
        Else
            AutomaticToolStripMenuItem.Checked = True
        End If
        Dim currPath As String
        Dim langPath As String
        currPath = Application.StartupPath.ToString
        ' Builds a path such as "<startup folder>\T2L_de.txt". The Norwegian branch rebuilds it
        ' because that branch changes the code after this line has run.
        langPath = currPath + "\" + "T2L_" + mycultureinfo + ".txt"

        ' Each branch checks exactly one of the nine main language items and unchecks the other
        ' eight. The Polish branch instead only sets its own item and leaves the rest as they
        ' were.
        If mycultureinfo = "fr" Then
            EnglishToolStripMenuItem.Checked = False
            FrenchToolStripMenuItem.Checked = True
            GermanToolStripMenuItem.Checked = False
            SpanishToolStripMenuItem.Checked = False
            PortugueseToolStripMenuItem.Checked = False
            ItalianToolStripMenuItem.Checked = False
            NorwegianToolStripMenuItem.Checked = False
            DutchToolStripMenuItem.Checked = False
            SwedishToolStripMenuItem.Checked = False
        ElseIf mycultureinfo = "es" Then
            EnglishToolStripMenuItem.Checked = False
            FrenchToolStripMenuItem.Checked = False
            GermanToolStripMenuItem.Checked = False
            SpanishToolStripMenuItem.Checked = True
            PortugueseToolStripMenuItem.Checked = False
            ItalianToolStripMenuItem.Checked = False
            NorwegianToolStripMenuItem.Checked = False
            DutchToolStripMenuItem.Checked = False
            SwedishToolStripMenuItem.Checked = False
        ElseIf mycultureinfo = "de" Then
            EnglishToolStripMenuItem.Checked = False
            FrenchToolStripMenuItem.Checked = False
            GermanToolStripMenuItem.Checked = True
            SpanishToolStripMenuItem.Checked = False
            PortugueseToolStripMenuItem.Checked = False
            ItalianToolStripMenuItem.Checked = False
            NorwegianToolStripMenuItem.Checked = False
            DutchToolStripMenuItem.Checked = False
            SwedishToolStripMenuItem.Checked = False
        ElseIf mycultureinfo = "pt" Then
            EnglishToolStripMenuItem.Checked = False
            FrenchToolStripMenuItem.Checked = False
            GermanToolStripMenuItem.Checked = False
            SpanishToolStripMenuItem.Checked = False
            PortugueseToolStripMenuItem.Checked = True
            ItalianToolStripMenuItem.Checked = False
            NorwegianToolStripMenuItem.Checked = False
            DutchToolStripMenuItem.Checked = False
            SwedishToolStripMenuItem.Checked = False
        ElseIf mycultureinfo = "it" Then
            EnglishToolStripMenuItem.Checked = False
            FrenchToolStripMenuItem.Checked = False
            GermanToolStripMenuItem.Checked = False
            SpanishToolStripMenuItem.Checked = False
            PortugueseToolStripMenuItem.Checked = False
            ItalianToolStripMenuItem.Checked = True
            NorwegianToolStripMenuItem.Checked = False
            DutchToolStripMenuItem.Checked = False
            SwedishToolStripMenuItem.Checked = False
        ElseIf mycultureinfo = "nl" Then
            EnglishToolStripMenuItem.Checked = False
            FrenchToolStripMenuItem.Checked = False
            GermanToolStripMenuItem.Checked = False
            SpanishToolStripMenuItem.Checked = False
            PortugueseToolStripMenuItem.Checked = False
            ItalianToolStripMenuItem.Checked = False
            NorwegianToolStripMenuItem.Checked = False
            DutchToolStripMenuItem.Checked = True
            SwedishToolStripMenuItem.Checked = False
        ElseIf mycultureinfo = "nb" Or mycultureinfo = "nn" Or mycultureinfo = "no" Then
            mycultureinfo = "no"
            langPath = currPath + "\" + "T2L_" + mycultureinfo + ".txt"
            EnglishToolStripMenuItem.Checked = False
            FrenchToolStripMenuItem.Checked = False
            GermanToolStripMenuItem.Checked = False
            SpanishToolStripMenuItem.Checked = False
            PortugueseToolStripMenuItem.Checked = False
            ItalianToolStripMenuItem.Checked = False
            NorwegianToolStripMenuItem.Checked = True
            DutchToolStripMenuItem.Checked = False
            SwedishToolStripMenuItem.Checked = False
        ElseIf mycultureinfo = "sv" Then
            EnglishToolStripMenuItem.Checked = False
            FrenchToolStripMenuItem.Checked = False
            GermanToolStripMenuItem.Checked = False
            SpanishToolStripMenuItem.Checked = False
            PortugueseToolStripMenuItem.Checked = False
            ItalianToolStripMenuItem.Checked = False
            NorwegianToolStripMenuItem.Checked = False
            DutchToolStripMenuItem.Checked = False
            SwedishToolStripMenuItem.Checked = True
        ElseIf mycultureinfo = "pl" Then
            PolishToolStripMenuItem.Checked = True
        Else
            ' Any unlisted code, for example "ja", ticks English. langPath still names that code's
            ' file, though, so a T2L_ja.txt placed beside the executable would still be loaded
            ' below.
            EnglishToolStripMenuItem.Checked = True
            FrenchToolStripMenuItem.Checked = False
            GermanToolStripMenuItem.Checked = False
            SpanishToolStripMenuItem.Checked = False
            PortugueseToolStripMenuItem.Checked = False
            ItalianToolStripMenuItem.Checked = False
            NorwegianToolStripMenuItem.Checked = False
            DutchToolStripMenuItem.Checked = False
            SwedishToolStripMenuItem.Checked = False
        End If


        ' A missing file skips loading entirely, and any read error is swallowed, so langlist
        ' keeps whatever it held before. UseLanguage then runs either way.
        If File.Exists(langPath) Then
            Try
                Dim FileReadEncodingFinal As System.Text.Encoding
                Dim str As String
                Dim fileStr() As String
                ' Code page 1252 is the Windows Western European single-byte encoding, so the
                ' language files must be saved in it for accented characters to read correctly.
                FileReadEncodingFinal = System.Text.Encoding.GetEncoding(1252)
                fileStr = File.ReadAllLines(langPath, FileReadEncodingFinal)
                For Each str In fileStr
                    ' Blank lines are dropped before adding, so the position of each entry in
                    ' langlist counts only non-empty lines of the file.
                    If Not String.IsNullOrEmpty(str) Then
                        langlist.Add(str)
                    End If
                Next
            Catch ex As Exception

            End Try
        End If
        ' Runs only after langlist has been filled, so it sees the freshly read lines.
        UseLanguage()

        Dim proPath As String
        proPath = currPath + "\" + "ValleRioProfiles.txt"

        ' Mirrors the language loading: missing or unreadable profile files leave profileslist
        ' unchanged, and blank lines are skipped.
        If File.Exists(proPath) Then
            Try
                Dim FileReadEncodingFinal As System.Text.Encoding
                Dim str As String
                Dim fileStr() As String
                FileReadEncodingFinal = System.Text.Encoding.GetEncoding(1252)
                fileStr = File.ReadAllLines(proPath, FileReadEncodingFinal)
                For Each str In fileStr
                    If Not String.IsNullOrEmpty(str) Then
                        profileslist.Add(str)
                    End If
                Next
            Catch ex As Exception

            End Try
        End If
        UseProfiles()
        ' Runs after the profile menu labels are set and before the license checks, which read the
        ' dongle menu item's Checked state.
        LoadSettings()


        ' *******************************************************************Help File *******************************************************************
        HelpProvider1.HelpNamespace = HelpPath
        ' From here on, this thread formats and parses numbers with the en-US culture, so a
        ' decimal point is always '.' regardless of the user's regional settings.
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("en-US")

        ' ******************************************************************* Hardware Key Generation *******************************************************************
        If SecurityDongleToolStripMenuItem.Checked = True Then
            Call GetFTID()
            ' When GetFTID leaves chipID as "0", a random value stands in. Because Rnd returns
            ' values in [0,1), the expression ranges from 42 up to just under 42 + 88 × 277 =
            ' 24418, so the resulting hash changes from run to run.
            If chipID = "0" Then
                Randomize()
                chipID = 42 + (Rnd() * 88 * (222 + (Rnd() * 55)))
            End If
            Dim hardcoded As Integer
            ' The string is implicitly converted to an Integer and then formatted as uppercase
            ' hexadecimal, with at least two digits, before being appended to chipID.
            hardcoded = "541679"
            Dim hexValue As String
            hexValue = hardcoded.ToString("X2")
            hardwareID = chipID & hexValue

            ' The Using block disposes the MD5 instance once GetMd5Hash has produced hardwareIDH
            ' from the combined chip and hex string.
            Using md5Hash As MD5 = MD5.Create()
                hardwareIDH = GetMd5Hash(md5Hash, hardwareID)
            End Using
        Else
            ' Without the dongle option the identity comes from GetHardwareID. Every check below
            ' compares against hardwareIDH, so that routine must leave it set.
            Call GetHardwareID()
        End If

        ' userHWK, userSubKey and userKey are all compared below, so they must be loaded before
        ' any of the license branches run.
        Call GetRegKeys()

        ' ******************************************************************* Here is where the program ID numbers go: *******************************************************************
        If hardwareIDH = "7fd83ed215bd838d17a2c5c51182724e" Or hardwareIDH = "71128fa6f26eff0174948cde4c8a799d" Or hardwareIDH = "58cd138716e7a6434905139d0b3a7559" Or hardwareIDH = "b2ed99cc0f27e195cdf323c352da14b7" Or hardwareIDH = "27944cd92607a737c09c8e1d49325948" Or hardwareIDH = "5b85e8bd2bc42d543479c0dfa1d7173d" Or hardwareIDH = "c815689b5cb8cc34d16b7054e45c7346" Or hardwareIDH = "55fe689889f418955dbad2aef7ebf564" Or hardwareIDH = "cf3fe5b5e5169ccce724fc01c4a382a1" Or hardwareIDH = "6d1e4670ca925e8f698ca1b52e57d94a" Or hardwareIDH = "7ab0362fbd8522b7a127b2cc7696fa2f" Or hardwareIDH = "d6dd1eb97fb2542e69350fffd420b559" Or hardwareIDH = "5ab759c3db957b6009f5086645d5e20c" Or hardwareIDH = "74048da4e2706c6afa14069c134d5d0a" Or hardwareIDH = "57e0fa1ca7b1fa8c79ab4f64ec7e3ef4" Or hardwareIDH = "09b5a26687b67eab6f7b9f51bb375ea0" Or hardwareIDH = "f2b4cb669f90b1cc780c60b355f4d961" Or hardwareIDH = "5f906172ad75c6f03b692c5cea7389eb" Or hardwareIDH = "41de23300810bedab6e8f0afaf6e21f4" Or hardwareIDH = "09b5a26687b67eab6f7b9f51bb375ea0" Or hardwareIDH = "e270fc5183dee497485acd4e62854126" Or hardwareIDH = "f70296867da900665aa62e7e99af043b" Or hardwareIDH = "a840c730277c701c9f5229f2d2139fed" Or hardwareIDH = "4ea122674e7d91727dbcc184cc96dcac" Or hardwareIDH = "6edda5a5b7bbf1265ac79aac1f534afa" Or hardwareIDH = "78b0ba3789301ac2db0ce2740dff96c1" Or hardwareIDH = "660bcef7df3bb1dc42277ef7f2718800" Or hardwareIDH = "896a7e58d4bb89a8e3215f26516317ab" Or hardwareIDH = "9168cd75d7b3fcb1abf6fdc80818a0e9" Or hardwareIDH = "e5a1e76f7f076f281f601ab0a2d9b665" Or hardwareIDH = "f7773642eab775e44156af6f4016d992" Or hardwareIDH = "55aff6a0112528fad998aed321ff6a17" Or hardwareIDH = "fdc494888057df13c142f3b45332317a" Or hardwareIDH = "ae7e6facbe3a238df5737d37ecd63ca8" Or hardwareIDH = "522b8a303bce99cf9614a038b0134fe1" Or hardwareIDH = "9e26b92eb51ba21e2564d9d979052b4d" Or hardwareIDH = "84758603b8fefec3b0a5c5cf62c12a41" Or hardwareIDH = "d06d74eb5a0593bfa7e64d6db285e592" Then
            ' Reached when hardwareIDH matches one of the fixed hashes above. The message shows
            ' characters 24, 28 and 32 of the stored key (1-based); Mid returns an empty string
            ' for any position past the key's end.
            Dim strArrA(4) As String
            strArrA(0) = "ValleRio has been deactivated ("
            strArrA(1) = Strings.Mid(userHWK, 24, 1)
            strArrA(2) = Strings.Mid(userHWK, 28, 1)
            strArrA(3) = Strings.Mid(userHWK, 32, 1)
            strArrA(4) = ")." + vbNewLine + "License is invalid, uninstall program."
            MessageBox.Show(String.Concat(strArrA), "Deactivated", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ' Application.Exit only asks the message loop to close, so the End statement that
            ' follows is what stops the process immediately, before any later code in this handler
            ' runs.
            Application.Exit()
            End
        End If
        ' The stored key does not match this machine's hash: either the dongle marker path
        ' applies, or the user is asked for a new key.
        If userHWK <> hardwareIDH Then

            ' With the dongle option on and the SubKey marker present, a mismatch is accepted. The
            ' Register item is hidden and userValid becomes 1, which the final block treats as
            ' restricted.
            If SecurityDongleToolStripMenuItem.Checked = True And userSubKey = "95h8027c3e5e6aaga38e91d8b0b0g600" Then
                RegisterToolStripMenuItem.Visible = False
                userValid = 1
            ElseIf SecurityDongleToolStripMenuItem.Checked = False And userSubKey = "95h8027c3e5e6aaga38e91d8b0b0g600" Then
                ' With the dongle option off but the marker still stored, the whole registration
                ' key is removed. userValid is left untouched here.
                My.Computer.Registry.CurrentUser.DeleteSubKeyTree("SOFTWARE\\Classes\\MSCOMMLib.lrt")
            Else
                Dim result As DialogResult = MessageBox.Show("Do you have a new license key?", "Hardware Key Mismatch Detected", MessageBoxButtons.YesNo, _
                    MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)
                If result = Windows.Forms.DialogResult.Yes Then
                    Dim pasteKey As String
                    pasteKey = InputBox("Please paste your new key carefully and double check the entry before clicking OK:", "ValleRio License")
                    ' InputBox returns an empty string on Cancel, so cancelling fails this
                    ' 32-character length test and ends the program.
                    If Len(pasteKey) = 32 Then
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\Classes\MSCOMMLib.lrt\CLSID", "Key", pasteKey)
                        userHWK = hardwareIDH
                    Else
                        MessageBox.Show("Program will now terminate.", "Invalid Key Entered", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Application.Exit()
                        End
                    End If
                    userKey = pasteKey
                    ' GetCodedKey fills userKeyH for comparison with the pasted key. A match
                    ' stores this machine's hash as Serial; the trial literal also stores it and
                    ' then exits. Every path out of this Yes branch ends the process, so the new
                    ' key only takes effect on the next start.
                    Call GetCodedKey()

                    If userKeyH = userKey Then
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\Classes\MSCOMMLib.lrt\CLSID",
                                                      "Serial",
                                                      hardwareIDH.ToString)
                    ElseIf userKey = "84b8026b3f5e6dcfb29e82e0b0b0f386" Then
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\Classes\MSCOMMLib.lrt\CLSID",
                                                      "Serial",
                                                      hardwareIDH.ToString)
                        MessageBox.Show("Trial mode reactivated.", "Key Entered", MessageBoxButtons.OK, _
                        MessageBoxIcon.None)
                        Application.Exit()
                        End
                    End If
                    MessageBox.Show("Thank you for registering." + vbCrLf + vbCrLf + "Program will now terminate, restart" + vbCrLf + "to remove trial limitations.", "Key Entered", MessageBoxButtons.OK, _
                    MessageBoxIcon.None)
                    Application.Exit()
                    End
                Else
                    ' Declining a new key while the dongle option is on without the marker turns
                    ' the option off, saves that to settings and exits. The next start therefore
                    ' takes the GetHardwareID route.
                    If SecurityDongleToolStripMenuItem.Checked And userSubKey <> "95h8027c3e5e6aaga38e91d8b0b0g600" Then
                        SecurityDongleToolStripMenuItem.Checked = False
                        My.Settings.donglemode = False
                        My.Settings.Save()
                        Me.Refresh()
                        MessageBox.Show("Program will now terminate.", "Hardware Security Mode Disabled", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Application.Exit()
                        End
                    End If
                    Form2.Text = "Show HK"
                    ' ShowDialog blocks until Form2 is closed; the process then ends after the
                    ' loop.
                    Form2.ShowDialog(Me)
                    While Form2.Visible = True
                        Application.DoEvents()
                    End While
                    Application.Exit()
                    End
                End If
                userValid = 9
            End If
        Else
            If SecurityDongleToolStripMenuItem.Checked = True Then
                If userHWK = hardwareIDH Then
                    If userSubKey <> "95h8027c3e5e6aaga38e91d8b0b0g600" Then
                        ' A matching key under the dongle option writes the SubKey marker to the
                        ' registry and to memory. Later mismatches can then take the marker path
                        ' at the top of the mismatch branch.
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\Classes\MSCOMMLib.lrt\CLSID",
                                                      "SubKey",
                                                      "95h8027c3e5e6aaga38e91d8b0b0g600")
                        userSubKey = "95h8027c3e5e6aaga38e91d8b0b0g600"
                    End If
                End If
            End If
            ' The trial key literal sets userValid to 1, so the final block starts the timer and
            ' disables saving.
            If userKey = "84b8026b3f5e6dcfb29e82e0b0b0f386" Then
                userValid = 1
                MessageBox.Show("Thank you for evaluating ValleRio." + vbCrLf + vbCrLf + "Some features are restricted or disabled," + vbCrLf + "please refer to the trial license for details." + vbCrLf + vbCrLf + "Press F1, then click 'Register' for more" + vbCrLf + "information or to purchase via PayPal.", "Trial", MessageBoxButtons.OK, _
                    MessageBoxIcon.Information)
            ElseIf userKey = "95a7026b3e5e6dcfa29e91c8b0b0f354" Then
                Dim strArrA(4) As String
                strArrA(0) = "ValleRio has been deactivated ("
                strArrA(1) = Strings.Mid(userHWK, 24, 1)
                strArrA(2) = Strings.Mid(userHWK, 28, 1)
                strArrA(3) = Strings.Mid(userHWK, 32, 1)
                strArrA(4) = ")." + vbNewLine + "License is invalid, uninstall program."
                MessageBox.Show(String.Concat(strArrA), "Deactivated", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Application.Exit()
                End
            Else
                ' With the marker stored, the key must still pass GetCodedKey. A failure deletes
                ' the whole registration key and exits, so the next start finds no stored values.
                If userSubKey = "95h8027c3e5e6aaga38e91d8b0b0g600" Then
                    Call GetCodedKey()
                    If userKeyH = userKey Then
                        userValid = 15
                    Else
                        My.Computer.Registry.CurrentUser.DeleteSubKeyTree("SOFTWARE\\Classes\\MSCOMMLib.lrt")
                        MessageBox.Show("Program will now terminate.", "Invalid License Key", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Application.Exit()
                        End
                    End If
                Else
                    Call GetCodedKey()
                    If userKeyH = userKey Then
                        userValid = 15
                        ' WookieMode is set only for one specific hardware hash and is cleared for
                        ' every other registered machine.
                        If hardwareIDH = "950744204e526429f00077c6f5683f24" Then
                            WookieMode = True
                        Else
                            WookieMode = False
                        End If
                    Else
                        Dim result As DialogResult = MessageBox.Show("Do you have a valid license key?", "Invalid License Key", MessageBoxButtons.YesNo, _
                            MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)
                        If result = Windows.Forms.DialogResult.Yes Then
                            Dim pasteKey As String
                            pasteKey = InputBox("Please paste your key carefully and double check the entry before clicking OK:", "ValleRio License")
                            ' Typing "HK" shows Form2 instead of storing anything, then ends the
                            ' process.
                            If pasteKey = "HK" Then
                                Form2.Text = "Show HK"
                                Form2.ShowDialog(Me)
                                While Form2.Visible = True
                                    Application.DoEvents()
                                End While
                                Application.Exit()
                                End
                            End If
                            ' Only a 32-character entry is written to the registry. Any other
                            ' input still shows the thanks message and exits without saving, so
                            ' the same prompt returns on the next start.
                            If Len(pasteKey) = 32 Then
                                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\Classes\MSCOMMLib.lrt\CLSID", "Key", pasteKey)
                            End If
                            MessageBox.Show("Thank you for registering." + vbCrLf + vbCrLf + "Program will now terminate, restart" + vbCrLf + _
                                "to remove trial limitations.", "Key Entered", MessageBoxButtons.OK, MessageBoxIcon.None)
                            Application.Exit()
                            End
                        Else
                            MessageBox.Show("Program will now terminate.", "Invalid License Key", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Application.Exit()
                            End
                        End If
                        userValid = 9
                    End If
                End If
            End If
        End If

        ' userValid = 9 gives a random timeout: Rnd = 0 gives Int(3) × 1000 = 3000 ms, and Rnd
        ' just under 1 gives Int(62.99…) × 1000 = 62000 ms.
        If userValid = 9 Then
            Randomize()
            TimeOut.Interval = Int((60 * Rnd()) + 3) * 1000     'random trial time = 3 to 62 seconds
            TimeOut.Start()
        ElseIf userValid = 15 Then

        Else
            ' Every value other than 9 or 15, including the 1 set for trial keys, starts TimeOut
            ' with its existing Interval and disables the three save controls.
            TimeOut.Start()
            ToolStripButton2.Enabled = False ' "Save G-Code" button
            SaveGCodeToolStripMenuItem.Enabled = False ' "Save G-Code" menu option
            SaveSketch.Enabled = False
        End If

        ' *******************************************************************Default settings *******************************************************************
        OpenFileDialog1.Filter = "Image files|*.jpg;*.bmp|All files (*.*)|*.*"
        ' Clearing FileName keeps the open dialog from pre-filling a name when it is first shown.
        OpenFileDialog1.FileName = ""

        ToolStripStatusLabel.Text = "Ready"
        ' Only userValid = 15 counts as registered for the title and hides the Register item. The
        ' values 1 and 9 both show the trial title.
        If userValid = 15 Then
            Me.Text = "ValleRio " & t2lver & " (Registered)"
            RegisterToolStripMenuItem.Visible = False
        Else
            Me.Text = "ValleRio " & t2lver & " (TRIAL)"
        End If
        ' Each label shows two values on separate lines, except OLabel, which shows only the
        ' resolution.
        FLabel.Text = FeedRate.ToString & vbNewLine & FeedRate3.ToString
        PLabel.Text = LaserMin.ToString & vbNewLine & LaserMax.ToString
        OLabel.Text = Resolution.ToString

        ' Element 0 is the executable path, so args(1) is the first argument the user actually
        ' passed.
        args = Environment.GetCommandLineArgs()

        If args.Length < 2 Then
            controllermode = False
        Else
            ' Only the first character is tested, case-insensitively, so "c", "C" and "controller"
            ' all qualify while "-c" does not. Controller mode also requires a registered run
            ' (userValid = 15); it shows Form3 and hides this form.
            If UCase(Strings.Left(args(1), 1)) = "C" AndAlso userValid = 15 Then
                controllermode = True
                Form3.Visible = True
                Me.Visible = False
            Else
                controllermode = False
            End If
        End If

    End Sub
    ''' <summary>
    ''' Menu labels change only when at least six profile lines were loaded; with five or fewer, all
    ''' six items keep their existing text. Each label is the text before the first comma of its
    ''' line, so "Wood,1200,50" shows as "Wood".
    ''' </summary>
    Private Sub UseProfiles()
        If profileslist.Count > 5 Then
            Default1ToolStripMenuItem.Text = profileslist(0).Split(",")(0)
            Default2ToolStripMenuItem.Text = profileslist(1).Split(",")(0)
            Default3ToolStripMenuItem.Text = profileslist(2).Split(",")(0)
            Default4ToolStripMenuItem.Text = profileslist(3).Split(",")(0)
            Default5ToolStripMenuItem.Text = profileslist(4).Split(",")(0)
            Default6ToolStripMenuItem.Text = profileslist(5).Split(",")(0)

        End If
    End Sub


    ''' <summary>
    ''' The Open menu item hands the whole file selection and loading work to OpenImage.
    ''' </summary>
    Private Sub OpenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OpenToolStripMenuItem.Click
        OpenImage()
    End Sub
End Class
