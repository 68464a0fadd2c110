<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form3
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents HomeButton As System.Windows.Forms.Button
    Friend WithEvents LeftJogButton As System.Windows.Forms.Button
    Friend WithEvents RightJogButton As System.Windows.Forms.Button
    Friend WithEvents UpJogButton As System.Windows.Forms.Button
    Friend WithEvents DownJogButton As System.Windows.Forms.Button
    Friend WithEvents JogPanel As System.Windows.Forms.Panel
    Friend WithEvents EMOButton As System.Windows.Forms.Button
    Friend WithEvents SerialPort As System.IO.Ports.SerialPort
    Friend WithEvents ConnectButton As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents PortCB As System.Windows.Forms.ComboBox
    Friend WithEvents BaudCB As System.Windows.Forms.ComboBox
    Friend WithEvents LaserOnButton As System.Windows.Forms.Button
    Friend WithEvents LaserOffButton As System.Windows.Forms.Button
    Friend WithEvents LaserPulseButton As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents GCodeTB As System.Windows.Forms.TextBox
    Friend WithEvents SendGCode As System.Windows.Forms.Button
    Friend WithEvents MessageTB As System.Windows.Forms.TextBox
    Friend WithEvents XPos As System.Windows.Forms.Label
    Friend WithEvents YPos As System.Windows.Forms.Label
    Friend WithEvents XYPanel As System.Windows.Forms.Panel
    Friend WithEvents ConnectPanel As System.Windows.Forms.Panel
    Friend WithEvents OpenGCodeDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents GcodeSim As System.Windows.Forms.Button
    Friend WithEvents StatusTimer As System.Windows.Forms.Timer
    Friend WithEvents RightDownJogButton As System.Windows.Forms.Button
    Friend WithEvents RightUpJogButton As System.Windows.Forms.Button
    Friend WithEvents LeftUpJogButton As System.Windows.Forms.Button
    Friend WithEvents LeftDownJogButton As System.Windows.Forms.Button
    Friend WithEvents BufferPanel As System.Windows.Forms.Panel
    Friend WithEvents StepPanel As System.Windows.Forms.Panel
    Friend WithEvents LaserPanel As System.Windows.Forms.Panel
    Friend WithEvents ControlsPanel As System.Windows.Forms.Panel
    Friend WithEvents DebugCB As System.Windows.Forms.CheckBox
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents ZPos As System.Windows.Forms.Label
    Friend WithEvents UserSendTB As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents StartupTimer As System.Windows.Forms.Timer
    Friend WithEvents LCMenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents MachineToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConnectToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DisconnectToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EngraveFrameToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TraceFrameToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SendGCodeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SetOriginToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OverrideLaserPowerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OverrideFeedRateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HomeMachineToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SendDefaultParametersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SettingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AdvancedModeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AutoConnectToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HomeSwitchesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MachineCoordinatesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ZAxisToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SwapXAxisDirectionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SwapYAxisDirectionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SwapZAxisDirectionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MicroprocessorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NanoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MegaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PortAdvancedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DTRToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DisplayGrblParametersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ResetWorkpieceOriginToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LoadGCodeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PresetsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Default1ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Default2ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Default3ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Default4ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Default5ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Default6ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UseMachinePositionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FastStatusToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HoldPositionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SleepToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents JogRapidFeedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MachineSizeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FROPanel As System.Windows.Forms.Panel
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents FROLabel As System.Windows.Forms.Label
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents RunStatusTimer As System.Windows.Forms.Timer
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents SROLabel As System.Windows.Forms.Label
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ConstantPowerRateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UploadFirmware11dBetaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CustomFirmwareToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UploadFirmwareLAToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UploadFirmware09gToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UploadFirmware11cToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UploadFirmware11eNoPWMToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ResetGrblParametersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClearGrblPositionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FailSafeModeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckModeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GCodeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PostProcessorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GrbldefaultToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BenboxToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LaserD12ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LaserBotExperimentalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents aProgressBarSent As hsProgressBar.hsProgressBar
    Friend WithEvents EstimatedTimeRemainingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LaserModeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReducedAccelerationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StopSendButton As System.Windows.Forms.Button
    Friend WithEvents UploadFirmware11fLaserAxeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RotaryAxisToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public dpiX As Object
    Public dpiY As Object
    Private pausedGCode, machinehomed, GCodeChanged As Boolean
    Private pausedSent As Integer
    Private pausedOK As Integer
    Private xlgcode As Boolean
    Private manuallaseron As Boolean
    Public benbox As Boolean
    Public marlin As Boolean
    Public grblver As Integer
    Private grbl As Boolean
    Private sloc, sval As Object
    Private bgStatus, rtStatus As Boolean
    Private currX, currY, currZ As Single
    Private mposx, mposy, mposz, wposx, wposy, wposz, oposx, oposy, oposz, lastFsent, frovalue, rrovalue, srovalue As Single
    Private noports As Boolean
    Private Connected As Boolean
    Private Homing As Boolean
    Private rx As String
    Private SendLines As List(Of String)
    Public PreviewLines As List(Of String)
    Private mode As Integer
    Private machinepos As Boolean
    Private LinesSent As Integer
    Private LinesTotal As Integer
    Private LinesOK As Integer
    Private OKCount As Integer
    Private BufferOK As Boolean
    Private bbconverted As Boolean
    Private LaserOverride As Boolean
    Private FeedOverride As Boolean
    Private RXworking As Boolean
    Private mFeedRate As Integer
    'Values loaded from preference file if present.  Used to set defaults
    Public DefaultPort, DefaultBaud As String
    'GCode send timing
    Private TotalDistance, CutDistance, RapidDistance, EstimatedTime As Single
    Private TimeRemaining As String
    Private PFPower As Integer
    Private AxisDir As Integer
    Private ReadingSettings As Boolean
    'Placeholder for frame size if form opens again
    Public framemaxx, framemaxy, frameminx, frameminy, framecenterx, framecentery As Single
    'Placeholder for recent files list
    'Ender 5 specific
End Class
