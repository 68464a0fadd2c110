Partial Class Form3
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form3))
        Me.JogPanel = New System.Windows.Forms.Panel()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.RightDownJogButton = New System.Windows.Forms.Button()
        Me.RightUpJogButton = New System.Windows.Forms.Button()
        Me.LeftUpJogButton = New System.Windows.Forms.Button()
        Me.LeftDownJogButton = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.LeftJogButton = New System.Windows.Forms.Button()
        Me.DownJogButton = New System.Windows.Forms.Button()
        Me.HomeButton = New System.Windows.Forms.Button()
        Me.UpJogButton = New System.Windows.Forms.Button()
        Me.RightJogButton = New System.Windows.Forms.Button()
        Me.SerialPort = New System.IO.Ports.SerialPort(Me.components)
        Me.PortCB = New System.Windows.Forms.ComboBox()
        Me.BaudCB = New System.Windows.Forms.ComboBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDown2 = New System.Windows.Forms.NumericUpDown()
        Me.MessageTB = New System.Windows.Forms.TextBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.EMOButton = New System.Windows.Forms.Button()
        Me.ConnectButton = New System.Windows.Forms.Button()
        Me.SendGCode = New System.Windows.Forms.Button()
        Me.LaserPulseButton = New System.Windows.Forms.Button()
        Me.LaserOffButton = New System.Windows.Forms.Button()
        Me.LaserOnButton = New System.Windows.Forms.Button()
        Me.GcodeSim = New System.Windows.Forms.Button()
        Me.BufferPanel = New System.Windows.Forms.Panel()
        Me.DebugCB = New System.Windows.Forms.CheckBox()
        Me.aProgressBarSent = New hsProgressBar.hsProgressBar()
        Me.StopSendButton = New System.Windows.Forms.Button()
        Me.GCodeTB = New System.Windows.Forms.TextBox()
        Me.XPos = New System.Windows.Forms.Label()
        Me.YPos = New System.Windows.Forms.Label()
        Me.XYPanel = New System.Windows.Forms.Panel()
        Me.ZPos = New System.Windows.Forms.Label()
        Me.ConnectPanel = New System.Windows.Forms.Panel()
        Me.OpenGCodeDialog = New System.Windows.Forms.OpenFileDialog()
        Me.StatusTimer = New System.Windows.Forms.Timer(Me.components)
        Me.StepPanel = New System.Windows.Forms.Panel()
        Me.LaserPanel = New System.Windows.Forms.Panel()
        Me.ControlsPanel = New System.Windows.Forms.Panel()
        Me.FROPanel = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.SROLabel = New System.Windows.Forms.Label()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.FROLabel = New System.Windows.Forms.Label()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.UserSendTB = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.StartupTimer = New System.Windows.Forms.Timer(Me.components)
        Me.LCMenuStrip = New System.Windows.Forms.MenuStrip()
        Me.MachineToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConnectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LoadGCodeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EngraveFrameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TraceFrameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SendGCodeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.SetOriginToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OverrideLaserPowerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OverrideFeedRateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.HomeMachineToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UploadFirmware11dBetaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CustomFirmwareToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UploadFirmware09gToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UploadFirmwareLAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UploadFirmware11eNoPWMToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UploadFirmware11cToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UploadFirmware11fLaserAxeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DisplayGrblParametersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SendDefaultParametersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResetGrblParametersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClearGrblPositionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.SleepToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DisconnectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AdvancedModeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CheckModeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AutoConnectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HomeSwitchesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MachineCoordinatesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SwapXAxisDirectionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SwapYAxisDirectionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SwapZAxisDirectionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZAxisToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RotaryAxisToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResetWorkpieceOriginToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MicroprocessorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NanoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MegaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PostProcessorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GrbldefaultToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BenboxToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LaserBotExperimentalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LaserD12ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PortAdvancedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConstantPowerRateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EstimatedTimeRemainingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.JogRapidFeedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HoldPositionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FastStatusToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReducedAccelerationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MachineSizeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DTRToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FailSafeModeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LaserModeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PresetsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Default1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Default2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Default3ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Default4ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Default5ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Default6ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UseMachinePositionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GCodeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RunStatusTimer = New System.Windows.Forms.Timer(Me.components)
        Me.JogPanel.SuspendLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XYPanel.SuspendLayout()
        Me.ConnectPanel.SuspendLayout()
        Me.StepPanel.SuspendLayout()
        Me.LaserPanel.SuspendLayout()
        Me.ControlsPanel.SuspendLayout()
        Me.FROPanel.SuspendLayout()
        Me.LCMenuStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'JogPanel
        '
        Me.JogPanel.Controls.Add(Me.Button8)
        Me.JogPanel.Controls.Add(Me.Button7)
        Me.JogPanel.Controls.Add(Me.Button6)
        Me.JogPanel.Controls.Add(Me.RightDownJogButton)
        Me.JogPanel.Controls.Add(Me.RightUpJogButton)
        Me.JogPanel.Controls.Add(Me.LeftUpJogButton)
        Me.JogPanel.Controls.Add(Me.LeftDownJogButton)
        Me.JogPanel.Controls.Add(Me.Button1)
        Me.JogPanel.Controls.Add(Me.LeftJogButton)
        Me.JogPanel.Controls.Add(Me.DownJogButton)
        Me.JogPanel.Controls.Add(Me.HomeButton)
        Me.JogPanel.Controls.Add(Me.UpJogButton)
        Me.JogPanel.Controls.Add(Me.RightJogButton)
        Me.JogPanel.Location = New System.Drawing.Point(8, 122)
        Me.JogPanel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.JogPanel.Name = "JogPanel"
        Me.JogPanel.Size = New System.Drawing.Size(158, 150)
        Me.JogPanel.TabIndex = 5
        '
        'Button8
        '
        Me.Button8.BackgroundImage = CType(resources.GetObject("Button8.BackgroundImage"), System.Drawing.Image)
        Me.Button8.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button8.Location = New System.Drawing.Point(122, 48)
        Me.Button8.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(27, 26)
        Me.Button8.TabIndex = 12
        Me.Button8.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Button8, "Z Home")
        Me.Button8.UseVisualStyleBackColor = True
        Me.Button8.Visible = False
        '
        'Button7
        '
        Me.Button7.BackgroundImage = CType(resources.GetObject("Button7.BackgroundImage"), System.Drawing.Image)
        Me.Button7.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button7.Location = New System.Drawing.Point(122, 74)
        Me.Button7.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(27, 47)
        Me.Button7.TabIndex = 11
        Me.Button7.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Button7, "Jog Z+")
        Me.Button7.UseVisualStyleBackColor = True
        Me.Button7.Visible = False
        '
        'Button6
        '
        Me.Button6.BackgroundImage = CType(resources.GetObject("Button6.BackgroundImage"), System.Drawing.Image)
        Me.Button6.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button6.Location = New System.Drawing.Point(122, 1)
        Me.Button6.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(27, 47)
        Me.Button6.TabIndex = 10
        Me.Button6.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Button6, "Jog Z-")
        Me.Button6.UseVisualStyleBackColor = True
        Me.Button6.Visible = False
        '
        'RightDownJogButton
        '
        Me.RightDownJogButton.BackgroundImage = CType(resources.GetObject("RightDownJogButton.BackgroundImage"), System.Drawing.Image)
        Me.RightDownJogButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.RightDownJogButton.Location = New System.Drawing.Point(99, 98)
        Me.RightDownJogButton.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.RightDownJogButton.Name = "RightDownJogButton"
        Me.RightDownJogButton.Size = New System.Drawing.Size(51, 50)
        Me.RightDownJogButton.TabIndex = 9
        Me.RightDownJogButton.TabStop = False
        Me.RightDownJogButton.UseVisualStyleBackColor = True
        '
        'RightUpJogButton
        '
        Me.RightUpJogButton.BackgroundImage = CType(resources.GetObject("RightUpJogButton.BackgroundImage"), System.Drawing.Image)
        Me.RightUpJogButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.RightUpJogButton.Location = New System.Drawing.Point(99, 1)
        Me.RightUpJogButton.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.RightUpJogButton.Name = "RightUpJogButton"
        Me.RightUpJogButton.Size = New System.Drawing.Size(51, 50)
        Me.RightUpJogButton.TabIndex = 8
        Me.RightUpJogButton.TabStop = False
        Me.RightUpJogButton.UseVisualStyleBackColor = True
        '
        'LeftUpJogButton
        '
        Me.LeftUpJogButton.BackgroundImage = CType(resources.GetObject("LeftUpJogButton.BackgroundImage"), System.Drawing.Image)
        Me.LeftUpJogButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.LeftUpJogButton.Location = New System.Drawing.Point(1, 1)
        Me.LeftUpJogButton.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.LeftUpJogButton.Name = "LeftUpJogButton"
        Me.LeftUpJogButton.Size = New System.Drawing.Size(51, 50)
        Me.LeftUpJogButton.TabIndex = 7
        Me.LeftUpJogButton.TabStop = False
        Me.LeftUpJogButton.UseVisualStyleBackColor = True
        '
        'LeftDownJogButton
        '
        Me.LeftDownJogButton.BackgroundImage = CType(resources.GetObject("LeftDownJogButton.BackgroundImage"), System.Drawing.Image)
        Me.LeftDownJogButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.LeftDownJogButton.Location = New System.Drawing.Point(1, 98)
        Me.LeftDownJogButton.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.LeftDownJogButton.Name = "LeftDownJogButton"
        Me.LeftDownJogButton.Size = New System.Drawing.Size(51, 50)
        Me.LeftDownJogButton.TabIndex = 6
        Me.LeftDownJogButton.TabStop = False
        Me.LeftDownJogButton.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.White
        Me.Button1.BackgroundImage = CType(resources.GetObject("Button1.BackgroundImage"), System.Drawing.Image)
        Me.Button1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.Button1.Location = New System.Drawing.Point(51, 50)
        Me.Button1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(51, 50)
        Me.Button1.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.Button1, "Unlock Alarm")
        Me.Button1.UseVisualStyleBackColor = False
        Me.Button1.Visible = False
        '
        'LeftJogButton
        '
        Me.LeftJogButton.BackgroundImage = CType(resources.GetObject("LeftJogButton.BackgroundImage"), System.Drawing.Image)
        Me.LeftJogButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.LeftJogButton.Location = New System.Drawing.Point(1, 50)
        Me.LeftJogButton.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.LeftJogButton.Name = "LeftJogButton"
        Me.LeftJogButton.Size = New System.Drawing.Size(51, 50)
        Me.LeftJogButton.TabIndex = 1
        Me.LeftJogButton.TabStop = False
        Me.ToolTip1.SetToolTip(Me.LeftJogButton, "Jog X-")
        Me.LeftJogButton.UseVisualStyleBackColor = True
        '
        'DownJogButton
        '
        Me.DownJogButton.BackgroundImage = CType(resources.GetObject("DownJogButton.BackgroundImage"), System.Drawing.Image)
        Me.DownJogButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.DownJogButton.Location = New System.Drawing.Point(51, 98)
        Me.DownJogButton.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.DownJogButton.Name = "DownJogButton"
        Me.DownJogButton.Size = New System.Drawing.Size(51, 50)
        Me.DownJogButton.TabIndex = 4
        Me.DownJogButton.TabStop = False
        Me.ToolTip1.SetToolTip(Me.DownJogButton, "Jog Y-")
        Me.DownJogButton.UseVisualStyleBackColor = True
        '
        'HomeButton
        '
        Me.HomeButton.BackgroundImage = CType(resources.GetObject("HomeButton.BackgroundImage"), System.Drawing.Image)
        Me.HomeButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.HomeButton.Location = New System.Drawing.Point(51, 50)
        Me.HomeButton.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.HomeButton.Name = "HomeButton"
        Me.HomeButton.Size = New System.Drawing.Size(51, 50)
        Me.HomeButton.TabIndex = 0
        Me.HomeButton.TabStop = False
        Me.ToolTip1.SetToolTip(Me.HomeButton, "Go Home")
        Me.HomeButton.UseVisualStyleBackColor = True
        '
        'UpJogButton
        '
        Me.UpJogButton.BackgroundImage = CType(resources.GetObject("UpJogButton.BackgroundImage"), System.Drawing.Image)
        Me.UpJogButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.UpJogButton.Location = New System.Drawing.Point(51, 1)
        Me.UpJogButton.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.UpJogButton.Name = "UpJogButton"
        Me.UpJogButton.Size = New System.Drawing.Size(51, 50)
        Me.UpJogButton.TabIndex = 3
        Me.UpJogButton.TabStop = False
        Me.ToolTip1.SetToolTip(Me.UpJogButton, "Jog Y+")
        Me.UpJogButton.UseVisualStyleBackColor = True
        '
        'RightJogButton
        '
        Me.RightJogButton.BackgroundImage = CType(resources.GetObject("RightJogButton.BackgroundImage"), System.Drawing.Image)
        Me.RightJogButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.RightJogButton.Location = New System.Drawing.Point(99, 50)
        Me.RightJogButton.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.RightJogButton.Name = "RightJogButton"
        Me.RightJogButton.Size = New System.Drawing.Size(51, 50)
        Me.RightJogButton.TabIndex = 2
        Me.RightJogButton.TabStop = False
        Me.ToolTip1.SetToolTip(Me.RightJogButton, "Jog X+")
        Me.RightJogButton.UseVisualStyleBackColor = True
        '
        'SerialPort
        '
        Me.SerialPort.DtrEnable = True
        Me.SerialPort.ReadTimeout = 10000
        '
        'PortCB
        '
        Me.PortCB.FormattingEnabled = True
        Me.PortCB.Location = New System.Drawing.Point(5, 2)
        Me.PortCB.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.PortCB.Name = "PortCB"
        Me.PortCB.Size = New System.Drawing.Size(91, 24)
        Me.PortCB.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.PortCB, "Select Port")
        '
        'BaudCB
        '
        Me.BaudCB.FormattingEnabled = True
        Me.BaudCB.Location = New System.Drawing.Point(5, 33)
        Me.BaudCB.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.BaudCB.Name = "BaudCB"
        Me.BaudCB.Size = New System.Drawing.Size(91, 24)
        Me.BaudCB.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.BaudCB, "Select Baud Rate")
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.BackColor = System.Drawing.SystemColors.Window
        Me.NumericUpDown1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NumericUpDown1.Location = New System.Drawing.Point(3, 0)
        Me.NumericUpDown1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.NumericUpDown1.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(71, 27)
        Me.NumericUpDown1.TabIndex = 17
        Me.NumericUpDown1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.NumericUpDown1, "Laser Power")
        Me.NumericUpDown1.Value = New Decimal(New Integer() {255, 0, 0, 0})
        '
        'NumericUpDown2
        '
        Me.NumericUpDown2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NumericUpDown2.Location = New System.Drawing.Point(80, 0)
        Me.NumericUpDown2.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.NumericUpDown2.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.NumericUpDown2.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NumericUpDown2.Name = "NumericUpDown2"
        Me.NumericUpDown2.Size = New System.Drawing.Size(67, 27)
        Me.NumericUpDown2.TabIndex = 18
        Me.NumericUpDown2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.NumericUpDown2, "Pulse (ms)")
        Me.NumericUpDown2.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'MessageTB
        '
        Me.MessageTB.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MessageTB.Cursor = System.Windows.Forms.Cursors.Default
        Me.MessageTB.Font = New System.Drawing.Font("Consolas", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MessageTB.Location = New System.Drawing.Point(12, 400)
        Me.MessageTB.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.MessageTB.Multiline = True
        Me.MessageTB.Name = "MessageTB"
        Me.MessageTB.ReadOnly = True
        Me.MessageTB.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.MessageTB.Size = New System.Drawing.Size(575, 113)
        Me.MessageTB.TabIndex = 22
        Me.ToolTip1.SetToolTip(Me.MessageTB, "Messages")
        '
        'Button2
        '
        Me.Button2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Location = New System.Drawing.Point(3, 2)
        Me.Button2.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(35, 34)
        Me.Button2.TabIndex = 13
        Me.Button2.TabStop = False
        Me.Button2.Text = "1"
        Me.ToolTip1.SetToolTip(Me.Button2, "Jog Step Distance")
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Button3.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.Location = New System.Drawing.Point(39, 2)
        Me.Button3.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(35, 34)
        Me.Button3.TabIndex = 14
        Me.Button3.TabStop = False
        Me.Button3.Text = "5"
        Me.ToolTip1.SetToolTip(Me.Button3, "Jog Step Distance")
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Button4.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Button4.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.Location = New System.Drawing.Point(75, 2)
        Me.Button4.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(35, 34)
        Me.Button4.TabIndex = 15
        Me.Button4.TabStop = False
        Me.Button4.Text = "20"
        Me.ToolTip1.SetToolTip(Me.Button4, "Jog Step Distance")
        Me.Button4.UseVisualStyleBackColor = False
        '
        'Button5
        '
        Me.Button5.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Button5.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button5.Location = New System.Drawing.Point(111, 2)
        Me.Button5.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(35, 34)
        Me.Button5.TabIndex = 16
        Me.Button5.TabStop = False
        Me.Button5.Text = "50"
        Me.ToolTip1.SetToolTip(Me.Button5, "Jog Step Distance")
        Me.Button5.UseVisualStyleBackColor = True
        '
        'EMOButton
        '
        Me.EMOButton.BackgroundImage = My.Resources.Resources.emo3
        Me.EMOButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.EMOButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.EMOButton.FlatAppearance.BorderSize = 0
        Me.EMOButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.EMOButton.Location = New System.Drawing.Point(600, 409)
        Me.EMOButton.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.EMOButton.Name = "EMOButton"
        Me.EMOButton.Size = New System.Drawing.Size(148, 148)
        Me.EMOButton.TabIndex = 6
        Me.EMOButton.TabStop = False
        Me.ToolTip1.SetToolTip(Me.EMOButton, "Stop (Disconnect)")
        Me.EMOButton.UseVisualStyleBackColor = True
        '
        'ConnectButton
        '
        Me.ConnectButton.BackgroundImage = CType(resources.GetObject("ConnectButton.BackgroundImage"), System.Drawing.Image)
        Me.ConnectButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ConnectButton.Location = New System.Drawing.Point(103, 2)
        Me.ConnectButton.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.ConnectButton.Name = "ConnectButton"
        Me.ConnectButton.Size = New System.Drawing.Size(53, 54)
        Me.ConnectButton.TabIndex = 7
        Me.ConnectButton.TabStop = False
        Me.ToolTip1.SetToolTip(Me.ConnectButton, "Connect")
        Me.ConnectButton.UseVisualStyleBackColor = True
        '
        'SendGCode
        '
        Me.SendGCode.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.SendGCode.BackColor = System.Drawing.SystemColors.Control
        Me.SendGCode.BackgroundImage = CType(resources.GetObject("SendGCode.BackgroundImage"), System.Drawing.Image)
        Me.SendGCode.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.SendGCode.FlatAppearance.BorderSize = 0
        Me.SendGCode.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SendGCode.Location = New System.Drawing.Point(517, 520)
        Me.SendGCode.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.SendGCode.Name = "SendGCode"
        Me.SendGCode.Size = New System.Drawing.Size(67, 36)
        Me.SendGCode.TabIndex = 21
        Me.SendGCode.TabStop = False
        Me.ToolTip1.SetToolTip(Me.SendGCode, "Send G-Code")
        Me.SendGCode.UseVisualStyleBackColor = False
        '
        'LaserPulseButton
        '
        Me.LaserPulseButton.BackgroundImage = CType(resources.GetObject("LaserPulseButton.BackgroundImage"), System.Drawing.Image)
        Me.LaserPulseButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.LaserPulseButton.Location = New System.Drawing.Point(51, 33)
        Me.LaserPulseButton.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.LaserPulseButton.Name = "LaserPulseButton"
        Me.LaserPulseButton.Size = New System.Drawing.Size(51, 50)
        Me.LaserPulseButton.TabIndex = 12
        Me.LaserPulseButton.TabStop = False
        Me.ToolTip1.SetToolTip(Me.LaserPulseButton, "Laser Pulse")
        Me.LaserPulseButton.UseVisualStyleBackColor = True
        '
        'LaserOffButton
        '
        Me.LaserOffButton.BackgroundImage = CType(resources.GetObject("LaserOffButton.BackgroundImage"), System.Drawing.Image)
        Me.LaserOffButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.LaserOffButton.Location = New System.Drawing.Point(99, 33)
        Me.LaserOffButton.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.LaserOffButton.Name = "LaserOffButton"
        Me.LaserOffButton.Size = New System.Drawing.Size(51, 50)
        Me.LaserOffButton.TabIndex = 11
        Me.LaserOffButton.TabStop = False
        Me.ToolTip1.SetToolTip(Me.LaserOffButton, "Laser OFF (Trace Frame)")
        Me.LaserOffButton.UseVisualStyleBackColor = True
        '
        'LaserOnButton
        '
        Me.LaserOnButton.BackgroundImage = CType(resources.GetObject("LaserOnButton.BackgroundImage"), System.Drawing.Image)
        Me.LaserOnButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.LaserOnButton.Location = New System.Drawing.Point(1, 33)
        Me.LaserOnButton.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.LaserOnButton.Name = "LaserOnButton"
        Me.LaserOnButton.Size = New System.Drawing.Size(51, 50)
        Me.LaserOnButton.TabIndex = 10
        Me.LaserOnButton.TabStop = False
        Me.LaserOnButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.LaserOnButton, "Laser ON (Engrave Frame)")
        Me.LaserOnButton.UseVisualStyleBackColor = True
        '
        'GcodeSim
        '
        Me.GcodeSim.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GcodeSim.FlatAppearance.BorderSize = 0
        Me.GcodeSim.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GcodeSim.Location = New System.Drawing.Point(477, 37)
        Me.GcodeSim.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.GcodeSim.Name = "GcodeSim"
        Me.GcodeSim.Size = New System.Drawing.Size(85, 27)
        Me.GcodeSim.TabIndex = 27
        Me.GcodeSim.Text = "View"
        Me.ToolTip1.SetToolTip(Me.GcodeSim, "G-Code Simulator")
        Me.GcodeSim.UseVisualStyleBackColor = True
        Me.GcodeSim.Visible = False
        '
        'BufferPanel
        '
        Me.BufferPanel.BackColor = System.Drawing.SystemColors.Control
        Me.BufferPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.BufferPanel.Location = New System.Drawing.Point(454, 521)
        Me.BufferPanel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.BufferPanel.Name = "BufferPanel"
        Me.BufferPanel.Size = New System.Drawing.Size(9, 34)
        Me.BufferPanel.TabIndex = 28
        Me.ToolTip1.SetToolTip(Me.BufferPanel, "Buffer")
        '
        'DebugCB
        '
        Me.DebugCB.AutoCheck = False
        Me.DebugCB.AutoSize = True
        Me.DebugCB.Enabled = False
        Me.DebugCB.Location = New System.Drawing.Point(742, 549)
        Me.DebugCB.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.DebugCB.Name = "DebugCB"
        Me.DebugCB.Size = New System.Drawing.Size(18, 17)
        Me.DebugCB.TabIndex = 32
        Me.DebugCB.ThreeState = True
        Me.ToolTip1.SetToolTip(Me.DebugCB, "Debug Mode")
        Me.DebugCB.UseVisualStyleBackColor = True
        '
        'aProgressBarSent
        '
        Me.aProgressBarSent.BackgroundImage = CType(resources.GetObject("aProgressBarSent.BackgroundImage"), System.Drawing.Image)
        Me.aProgressBarSent.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.aProgressBarSent.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.aProgressBarSent.Location = New System.Drawing.Point(12, 521)
        Me.aProgressBarSent.Maximum = 100
        Me.aProgressBarSent.MinimumSize = New System.Drawing.Size(10, 23)
        Me.aProgressBarSent.Name = "aProgressBarSent"
        Me.aProgressBarSent.ProgressState = hsProgressBar.hsProgressBar.State.Normal
        Me.aProgressBarSent.ProgressText = ""
        Me.aProgressBarSent.ShowLabel = True
        Me.aProgressBarSent.ShowPercentage = False
        Me.aProgressBarSent.Size = New System.Drawing.Size(438, 34)
        Me.aProgressBarSent.TabIndex = 37
        Me.ToolTip1.SetToolTip(Me.aProgressBarSent, "Transmit Progress")
        Me.aProgressBarSent.Value = 0
        '
        'StopSendButton
        '
        Me.StopSendButton.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.StopSendButton.BackgroundImage = CType(resources.GetObject("StopSendButton.BackgroundImage"), System.Drawing.Image)
        Me.StopSendButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.StopSendButton.FlatAppearance.BorderSize = 0
        Me.StopSendButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.StopSendButton.Location = New System.Drawing.Point(473, 520)
        Me.StopSendButton.Name = "StopSendButton"
        Me.StopSendButton.Size = New System.Drawing.Size(36, 36)
        Me.StopSendButton.TabIndex = 38
        Me.StopSendButton.TabStop = False
        Me.ToolTip1.SetToolTip(Me.StopSendButton, "Stop/Home")
        Me.StopSendButton.UseVisualStyleBackColor = False
        '
        'GCodeTB
        '
        Me.GCodeTB.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GCodeTB.Cursor = System.Windows.Forms.Cursors.Default
        Me.GCodeTB.Enabled = False
        Me.GCodeTB.Font = New System.Drawing.Font("Consolas", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GCodeTB.Location = New System.Drawing.Point(12, 35)
        Me.GCodeTB.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.GCodeTB.MaxLength = 0
        Me.GCodeTB.Multiline = True
        Me.GCodeTB.Name = "GCodeTB"
        Me.GCodeTB.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.GCodeTB.Size = New System.Drawing.Size(575, 359)
        Me.GCodeTB.TabIndex = 19
        '
        'XPos
        '
        Me.XPos.AutoSize = True
        Me.XPos.Font = New System.Drawing.Font("Lucida Console", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.XPos.Location = New System.Drawing.Point(0, 4)
        Me.XPos.Name = "XPos"
        Me.XPos.Size = New System.Drawing.Size(97, 19)
        Me.XPos.TabIndex = 23
        Me.XPos.Text = "X: -0.00"
        '
        'YPos
        '
        Me.YPos.AutoSize = True
        Me.YPos.Font = New System.Drawing.Font("Lucida Console", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.YPos.Location = New System.Drawing.Point(0, 25)
        Me.YPos.Name = "YPos"
        Me.YPos.Size = New System.Drawing.Size(97, 19)
        Me.YPos.TabIndex = 24
        Me.YPos.Text = "Y: -0.00"
        '
        'XYPanel
        '
        Me.XYPanel.Controls.Add(Me.ZPos)
        Me.XYPanel.Controls.Add(Me.YPos)
        Me.XYPanel.Controls.Add(Me.XPos)
        Me.XYPanel.Location = New System.Drawing.Point(13, 2)
        Me.XYPanel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.XYPanel.Name = "XYPanel"
        Me.XYPanel.Size = New System.Drawing.Size(139, 65)
        Me.XYPanel.TabIndex = 25
        '
        'ZPos
        '
        Me.ZPos.AutoSize = True
        Me.ZPos.Font = New System.Drawing.Font("Lucida Console", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ZPos.Location = New System.Drawing.Point(0, 44)
        Me.ZPos.Name = "ZPos"
        Me.ZPos.Size = New System.Drawing.Size(97, 19)
        Me.ZPos.TabIndex = 25
        Me.ZPos.Text = "Z: -0.00"
        '
        'ConnectPanel
        '
        Me.ConnectPanel.Controls.Add(Me.ConnectButton)
        Me.ConnectPanel.Controls.Add(Me.PortCB)
        Me.ConnectPanel.Controls.Add(Me.BaudCB)
        Me.ConnectPanel.Location = New System.Drawing.Point(3, 6)
        Me.ConnectPanel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.ConnectPanel.Name = "ConnectPanel"
        Me.ConnectPanel.Size = New System.Drawing.Size(157, 63)
        Me.ConnectPanel.TabIndex = 26
        '
        'OpenGCodeDialog
        '
        Me.OpenGCodeDialog.FileName = "OpenGCodeDialog"
        '
        'StatusTimer
        '
        Me.StatusTimer.Interval = 250
        '
        'StepPanel
        '
        Me.StepPanel.Controls.Add(Me.Button5)
        Me.StepPanel.Controls.Add(Me.Button4)
        Me.StepPanel.Controls.Add(Me.Button3)
        Me.StepPanel.Controls.Add(Me.Button2)
        Me.StepPanel.Location = New System.Drawing.Point(11, 76)
        Me.StepPanel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.StepPanel.Name = "StepPanel"
        Me.StepPanel.Size = New System.Drawing.Size(149, 41)
        Me.StepPanel.TabIndex = 29
        '
        'LaserPanel
        '
        Me.LaserPanel.Controls.Add(Me.NumericUpDown2)
        Me.LaserPanel.Controls.Add(Me.LaserOnButton)
        Me.LaserPanel.Controls.Add(Me.LaserOffButton)
        Me.LaserPanel.Controls.Add(Me.LaserPulseButton)
        Me.LaserPanel.Controls.Add(Me.NumericUpDown1)
        Me.LaserPanel.Location = New System.Drawing.Point(11, 279)
        Me.LaserPanel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.LaserPanel.Name = "LaserPanel"
        Me.LaserPanel.Size = New System.Drawing.Size(149, 82)
        Me.LaserPanel.TabIndex = 30
        '
        'ControlsPanel
        '
        Me.ControlsPanel.Controls.Add(Me.FROPanel)
        Me.ControlsPanel.Controls.Add(Me.XYPanel)
        Me.ControlsPanel.Controls.Add(Me.LaserPanel)
        Me.ControlsPanel.Controls.Add(Me.JogPanel)
        Me.ControlsPanel.Controls.Add(Me.StepPanel)
        Me.ControlsPanel.Controls.Add(Me.ConnectPanel)
        Me.ControlsPanel.Location = New System.Drawing.Point(587, 29)
        Me.ControlsPanel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.ControlsPanel.Name = "ControlsPanel"
        Me.ControlsPanel.Size = New System.Drawing.Size(173, 373)
        Me.ControlsPanel.TabIndex = 31
        '
        'FROPanel
        '
        Me.FROPanel.Controls.Add(Me.Label2)
        Me.FROPanel.Controls.Add(Me.Button12)
        Me.FROPanel.Controls.Add(Me.Button13)
        Me.FROPanel.Controls.Add(Me.SROLabel)
        Me.FROPanel.Controls.Add(Me.Button14)
        Me.FROPanel.Controls.Add(Me.Button11)
        Me.FROPanel.Controls.Add(Me.Button10)
        Me.FROPanel.Controls.Add(Me.FROLabel)
        Me.FROPanel.Controls.Add(Me.Button9)
        Me.FROPanel.Location = New System.Drawing.Point(5, 123)
        Me.FROPanel.Name = "FROPanel"
        Me.FROPanel.Size = New System.Drawing.Size(161, 184)
        Me.FROPanel.TabIndex = 31
        Me.FROPanel.Visible = False
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(14, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(133, 22)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Overrides"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button12
        '
        Me.Button12.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button12.Location = New System.Drawing.Point(111, 133)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(39, 31)
        Me.Button12.TabIndex = 7
        Me.Button12.Text = "+"
        Me.Button12.UseVisualStyleBackColor = True
        '
        'Button13
        '
        Me.Button13.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button13.Location = New System.Drawing.Point(9, 133)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(39, 31)
        Me.Button13.TabIndex = 6
        Me.Button13.Text = "-"
        Me.Button13.UseVisualStyleBackColor = True
        '
        'SROLabel
        '
        Me.SROLabel.Location = New System.Drawing.Point(13, 107)
        Me.SROLabel.Name = "SROLabel"
        Me.SROLabel.Size = New System.Drawing.Size(133, 22)
        Me.SROLabel.TabIndex = 5
        Me.SROLabel.Text = "Power: 100%"
        Me.SROLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button14
        '
        Me.Button14.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button14.Location = New System.Drawing.Point(54, 133)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(51, 31)
        Me.Button14.TabIndex = 4
        Me.Button14.Text = "100%"
        Me.Button14.UseVisualStyleBackColor = True
        '
        'Button11
        '
        Me.Button11.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button11.Location = New System.Drawing.Point(110, 64)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(39, 31)
        Me.Button11.TabIndex = 3
        Me.Button11.Text = "+"
        Me.Button11.UseVisualStyleBackColor = True
        '
        'Button10
        '
        Me.Button10.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button10.Location = New System.Drawing.Point(8, 64)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(39, 31)
        Me.Button10.TabIndex = 2
        Me.Button10.Text = "-"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'FROLabel
        '
        Me.FROLabel.Location = New System.Drawing.Point(12, 38)
        Me.FROLabel.Name = "FROLabel"
        Me.FROLabel.Size = New System.Drawing.Size(133, 22)
        Me.FROLabel.TabIndex = 1
        Me.FROLabel.Text = "Feed Rate: 100%"
        Me.FROLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button9
        '
        Me.Button9.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button9.Location = New System.Drawing.Point(53, 64)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(51, 31)
        Me.Button9.TabIndex = 0
        Me.Button9.Text = "100%"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'UserSendTB
        '
        Me.UserSendTB.Enabled = False
        Me.UserSendTB.Location = New System.Drawing.Point(207, 489)
        Me.UserSendTB.Name = "UserSendTB"
        Me.UserSendTB.Size = New System.Drawing.Size(361, 22)
        Me.UserSendTB.TabIndex = 33
        Me.UserSendTB.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 492)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(189, 17)
        Me.Label1.TabIndex = 34
        Me.Label1.Text = "Manual G-Code Commands :"
        Me.Label1.Visible = False
        '
        'StartupTimer
        '
        Me.StartupTimer.Interval = 1500
        '
        'LCMenuStrip
        '
        Me.LCMenuStrip.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.LCMenuStrip.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.LCMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MachineToolStripMenuItem, Me.SettingsToolStripMenuItem, Me.PresetsToolStripMenuItem, Me.GCodeToolStripMenuItem})
        Me.LCMenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.LCMenuStrip.Name = "LCMenuStrip"
        Me.LCMenuStrip.Size = New System.Drawing.Size(764, 28)
        Me.LCMenuStrip.TabIndex = 35
        Me.LCMenuStrip.Text = "LCMenuStrip"
        '
        'MachineToolStripMenuItem
        '
        Me.MachineToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConnectToolStripMenuItem, Me.LoadGCodeToolStripMenuItem, Me.EngraveFrameToolStripMenuItem, Me.TraceFrameToolStripMenuItem, Me.SendGCodeToolStripMenuItem, Me.ToolStripSeparator1, Me.SetOriginToolStripMenuItem, Me.OverrideLaserPowerToolStripMenuItem, Me.OverrideFeedRateToolStripMenuItem, Me.ToolStripSeparator3, Me.HomeMachineToolStripMenuItem, Me.UploadFirmware11dBetaToolStripMenuItem, Me.CustomFirmwareToolStripMenuItem, Me.DisplayGrblParametersToolStripMenuItem, Me.SendDefaultParametersToolStripMenuItem, Me.ResetGrblParametersToolStripMenuItem, Me.ClearGrblPositionsToolStripMenuItem, Me.ToolStripSeparator2, Me.SleepToolStripMenuItem, Me.DisconnectToolStripMenuItem})
        Me.MachineToolStripMenuItem.Name = "MachineToolStripMenuItem"
        Me.MachineToolStripMenuItem.Size = New System.Drawing.Size(77, 24)
        Me.MachineToolStripMenuItem.Text = "Machine"
        '
        'ConnectToolStripMenuItem
        '
        Me.ConnectToolStripMenuItem.Name = "ConnectToolStripMenuItem"
        Me.ConnectToolStripMenuItem.Size = New System.Drawing.Size(256, 26)
        Me.ConnectToolStripMenuItem.Text = "Connect"
        '
        'LoadGCodeToolStripMenuItem
        '
        Me.LoadGCodeToolStripMenuItem.Name = "LoadGCodeToolStripMenuItem"
        Me.LoadGCodeToolStripMenuItem.Size = New System.Drawing.Size(256, 26)
        Me.LoadGCodeToolStripMenuItem.Text = "Load G-Code"
        '
        'EngraveFrameToolStripMenuItem
        '
        Me.EngraveFrameToolStripMenuItem.Enabled = False
        Me.EngraveFrameToolStripMenuItem.Name = "EngraveFrameToolStripMenuItem"
        Me.EngraveFrameToolStripMenuItem.Size = New System.Drawing.Size(256, 26)
        Me.EngraveFrameToolStripMenuItem.Text = "Engrave Frame (Laser ON)"
        '
        'TraceFrameToolStripMenuItem
        '
        Me.TraceFrameToolStripMenuItem.Enabled = False
        Me.TraceFrameToolStripMenuItem.Name = "TraceFrameToolStripMenuItem"
        Me.TraceFrameToolStripMenuItem.Size = New System.Drawing.Size(256, 26)
        Me.TraceFrameToolStripMenuItem.Text = "Trace Frame (Laser OFF)"
        '
        'SendGCodeToolStripMenuItem
        '
        Me.SendGCodeToolStripMenuItem.Enabled = False
        Me.SendGCodeToolStripMenuItem.Name = "SendGCodeToolStripMenuItem"
        Me.SendGCodeToolStripMenuItem.Size = New System.Drawing.Size(256, 26)
        Me.SendGCodeToolStripMenuItem.Text = "Send G-Code"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(253, 6)
        '
        'SetOriginToolStripMenuItem
        '
        Me.SetOriginToolStripMenuItem.Enabled = False
        Me.SetOriginToolStripMenuItem.Name = "SetOriginToolStripMenuItem"
        Me.SetOriginToolStripMenuItem.Size = New System.Drawing.Size(256, 26)
        Me.SetOriginToolStripMenuItem.Text = "Set Origin (Workpiece)"
        '
        'OverrideLaserPowerToolStripMenuItem
        '
        Me.OverrideLaserPowerToolStripMenuItem.Name = "OverrideLaserPowerToolStripMenuItem"
        Me.OverrideLaserPowerToolStripMenuItem.Size = New System.Drawing.Size(256, 26)
        Me.OverrideLaserPowerToolStripMenuItem.Text = "Override Laser Power"
        '
        'OverrideFeedRateToolStripMenuItem
        '
        Me.OverrideFeedRateToolStripMenuItem.Name = "OverrideFeedRateToolStripMenuItem"
        Me.OverrideFeedRateToolStripMenuItem.Size = New System.Drawing.Size(256, 26)
        Me.OverrideFeedRateToolStripMenuItem.Text = "Override Feed Rate"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(253, 6)
        '
        'HomeMachineToolStripMenuItem
        '
        Me.HomeMachineToolStripMenuItem.Enabled = False
        Me.HomeMachineToolStripMenuItem.Name = "HomeMachineToolStripMenuItem"
        Me.HomeMachineToolStripMenuItem.Size = New System.Drawing.Size(256, 26)
        Me.HomeMachineToolStripMenuItem.Text = "Home (Machine)"
        '
        'UploadFirmware11dBetaToolStripMenuItem
        '
        Me.UploadFirmware11dBetaToolStripMenuItem.Name = "UploadFirmware11dBetaToolStripMenuItem"
        Me.UploadFirmware11dBetaToolStripMenuItem.Size = New System.Drawing.Size(256, 26)
        Me.UploadFirmware11dBetaToolStripMenuItem.Text = "Upload Firmware (1.1e)"
        '
        'CustomFirmwareToolStripMenuItem
        '
        Me.CustomFirmwareToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UploadFirmware09gToolStripMenuItem, Me.UploadFirmwareLAToolStripMenuItem, Me.UploadFirmware11eNoPWMToolStripMenuItem, Me.UploadFirmware11cToolStripMenuItem, Me.UploadFirmware11fLaserAxeToolStripMenuItem})
        Me.CustomFirmwareToolStripMenuItem.Name = "CustomFirmwareToolStripMenuItem"
        Me.CustomFirmwareToolStripMenuItem.Size = New System.Drawing.Size(256, 26)
        Me.CustomFirmwareToolStripMenuItem.Text = "Custom Firmware"
        '
        'UploadFirmware09gToolStripMenuItem
        '
        Me.UploadFirmware09gToolStripMenuItem.Name = "UploadFirmware09gToolStripMenuItem"
        Me.UploadFirmware09gToolStripMenuItem.Size = New System.Drawing.Size(324, 26)
        Me.UploadFirmware09gToolStripMenuItem.Text = "Upload Firmware (0.9g J-Tech)"
        '
        'UploadFirmwareLAToolStripMenuItem
        '
        Me.UploadFirmwareLAToolStripMenuItem.Name = "UploadFirmwareLAToolStripMenuItem"
        Me.UploadFirmwareLAToolStripMenuItem.Size = New System.Drawing.Size(324, 26)
        Me.UploadFirmwareLAToolStripMenuItem.Text = "Upload Firmware (0.9j Woodpecker)"
        '
        'UploadFirmware11eNoPWMToolStripMenuItem
        '
        Me.UploadFirmware11eNoPWMToolStripMenuItem.Name = "UploadFirmware11eNoPWMToolStripMenuItem"
        Me.UploadFirmware11eNoPWMToolStripMenuItem.Size = New System.Drawing.Size(324, 26)
        Me.UploadFirmware11eNoPWMToolStripMenuItem.Text = "Upload Firmware (1.1e Non-PWM)"
        '
        'UploadFirmware11cToolStripMenuItem
        '
        Me.UploadFirmware11cToolStripMenuItem.Name = "UploadFirmware11cToolStripMenuItem"
        Me.UploadFirmware11cToolStripMenuItem.Size = New System.Drawing.Size(324, 26)
        Me.UploadFirmware11cToolStripMenuItem.Text = "Upload Firmware (1.1e Axis Swap)"
        '
        'UploadFirmware11fLaserAxeToolStripMenuItem
        '
        Me.UploadFirmware11fLaserAxeToolStripMenuItem.Name = "UploadFirmware11fLaserAxeToolStripMenuItem"
        Me.UploadFirmware11fLaserAxeToolStripMenuItem.Size = New System.Drawing.Size(324, 26)
        Me.UploadFirmware11fLaserAxeToolStripMenuItem.Text = "Upload Firmware (1.1f LaserAxe)"
        '
        'DisplayGrblParametersToolStripMenuItem
        '
        Me.DisplayGrblParametersToolStripMenuItem.Enabled = False
        Me.DisplayGrblParametersToolStripMenuItem.Name = "DisplayGrblParametersToolStripMenuItem"
        Me.DisplayGrblParametersToolStripMenuItem.Size = New System.Drawing.Size(256, 26)
        Me.DisplayGrblParametersToolStripMenuItem.Text = "Display Grbl Parameters"
        '
        'SendDefaultParametersToolStripMenuItem
        '
        Me.SendDefaultParametersToolStripMenuItem.Enabled = False
        Me.SendDefaultParametersToolStripMenuItem.Name = "SendDefaultParametersToolStripMenuItem"
        Me.SendDefaultParametersToolStripMenuItem.Size = New System.Drawing.Size(256, 26)
        Me.SendDefaultParametersToolStripMenuItem.Text = "Send Default Parameters"
        '
        'ResetGrblParametersToolStripMenuItem
        '
        Me.ResetGrblParametersToolStripMenuItem.Enabled = False
        Me.ResetGrblParametersToolStripMenuItem.Name = "ResetGrblParametersToolStripMenuItem"
        Me.ResetGrblParametersToolStripMenuItem.Size = New System.Drawing.Size(256, 26)
        Me.ResetGrblParametersToolStripMenuItem.Text = "Reset Grbl Parameters"
        '
        'ClearGrblPositionsToolStripMenuItem
        '
        Me.ClearGrblPositionsToolStripMenuItem.Enabled = False
        Me.ClearGrblPositionsToolStripMenuItem.Name = "ClearGrblPositionsToolStripMenuItem"
        Me.ClearGrblPositionsToolStripMenuItem.Size = New System.Drawing.Size(256, 26)
        Me.ClearGrblPositionsToolStripMenuItem.Text = "Clear Grbl Positions"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(253, 6)
        '
        'SleepToolStripMenuItem
        '
        Me.SleepToolStripMenuItem.CheckOnClick = True
        Me.SleepToolStripMenuItem.Enabled = False
        Me.SleepToolStripMenuItem.Name = "SleepToolStripMenuItem"
        Me.SleepToolStripMenuItem.Size = New System.Drawing.Size(256, 26)
        Me.SleepToolStripMenuItem.Text = "Sleep"
        '
        'DisconnectToolStripMenuItem
        '
        Me.DisconnectToolStripMenuItem.Name = "DisconnectToolStripMenuItem"
        Me.DisconnectToolStripMenuItem.Size = New System.Drawing.Size(256, 26)
        Me.DisconnectToolStripMenuItem.Text = "Disconnect"
        '
        'SettingsToolStripMenuItem
        '
        Me.SettingsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AdvancedModeToolStripMenuItem, Me.CheckModeToolStripMenuItem, Me.AutoConnectToolStripMenuItem, Me.HomeSwitchesToolStripMenuItem, Me.MachineCoordinatesToolStripMenuItem, Me.SwapXAxisDirectionToolStripMenuItem, Me.SwapYAxisDirectionToolStripMenuItem, Me.SwapZAxisDirectionToolStripMenuItem, Me.ZAxisToolStripMenuItem, Me.RotaryAxisToolStripMenuItem, Me.ResetWorkpieceOriginToolStripMenuItem, Me.MicroprocessorToolStripMenuItem, Me.PostProcessorToolStripMenuItem, Me.PortAdvancedToolStripMenuItem})
        Me.SettingsToolStripMenuItem.Name = "SettingsToolStripMenuItem"
        Me.SettingsToolStripMenuItem.Size = New System.Drawing.Size(74, 24)
        Me.SettingsToolStripMenuItem.Text = "Settings"
        '
        'AdvancedModeToolStripMenuItem
        '
        Me.AdvancedModeToolStripMenuItem.CheckOnClick = True
        Me.AdvancedModeToolStripMenuItem.Enabled = False
        Me.AdvancedModeToolStripMenuItem.Name = "AdvancedModeToolStripMenuItem"
        Me.AdvancedModeToolStripMenuItem.Size = New System.Drawing.Size(246, 26)
        Me.AdvancedModeToolStripMenuItem.Text = "Debug Mode"
        '
        'CheckModeToolStripMenuItem
        '
        Me.CheckModeToolStripMenuItem.Name = "CheckModeToolStripMenuItem"
        Me.CheckModeToolStripMenuItem.Size = New System.Drawing.Size(246, 26)
        Me.CheckModeToolStripMenuItem.Text = "Check Mode"
        '
        'AutoConnectToolStripMenuItem
        '
        Me.AutoConnectToolStripMenuItem.Checked = True
        Me.AutoConnectToolStripMenuItem.CheckOnClick = True
        Me.AutoConnectToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.AutoConnectToolStripMenuItem.Name = "AutoConnectToolStripMenuItem"
        Me.AutoConnectToolStripMenuItem.Size = New System.Drawing.Size(246, 26)
        Me.AutoConnectToolStripMenuItem.Text = "Auto-Connect"
        '
        'HomeSwitchesToolStripMenuItem
        '
        Me.HomeSwitchesToolStripMenuItem.CheckOnClick = True
        Me.HomeSwitchesToolStripMenuItem.Enabled = False
        Me.HomeSwitchesToolStripMenuItem.Name = "HomeSwitchesToolStripMenuItem"
        Me.HomeSwitchesToolStripMenuItem.Size = New System.Drawing.Size(246, 26)
        Me.HomeSwitchesToolStripMenuItem.Text = "Home Switches"
        '
        'MachineCoordinatesToolStripMenuItem
        '
        Me.MachineCoordinatesToolStripMenuItem.CheckOnClick = True
        Me.MachineCoordinatesToolStripMenuItem.Name = "MachineCoordinatesToolStripMenuItem"
        Me.MachineCoordinatesToolStripMenuItem.Size = New System.Drawing.Size(246, 26)
        Me.MachineCoordinatesToolStripMenuItem.Text = "Machine Coordinates"
        '
        'SwapXAxisDirectionToolStripMenuItem
        '
        Me.SwapXAxisDirectionToolStripMenuItem.CheckOnClick = True
        Me.SwapXAxisDirectionToolStripMenuItem.Enabled = False
        Me.SwapXAxisDirectionToolStripMenuItem.Name = "SwapXAxisDirectionToolStripMenuItem"
        Me.SwapXAxisDirectionToolStripMenuItem.Size = New System.Drawing.Size(246, 26)
        Me.SwapXAxisDirectionToolStripMenuItem.Text = "Reverse X-Axis Direction"
        '
        'SwapYAxisDirectionToolStripMenuItem
        '
        Me.SwapYAxisDirectionToolStripMenuItem.CheckOnClick = True
        Me.SwapYAxisDirectionToolStripMenuItem.Enabled = False
        Me.SwapYAxisDirectionToolStripMenuItem.Name = "SwapYAxisDirectionToolStripMenuItem"
        Me.SwapYAxisDirectionToolStripMenuItem.Size = New System.Drawing.Size(246, 26)
        Me.SwapYAxisDirectionToolStripMenuItem.Text = "Reverse Y-Axis Direction"
        '
        'SwapZAxisDirectionToolStripMenuItem
        '
        Me.SwapZAxisDirectionToolStripMenuItem.CheckOnClick = True
        Me.SwapZAxisDirectionToolStripMenuItem.Enabled = False
        Me.SwapZAxisDirectionToolStripMenuItem.Name = "SwapZAxisDirectionToolStripMenuItem"
        Me.SwapZAxisDirectionToolStripMenuItem.Size = New System.Drawing.Size(246, 26)
        Me.SwapZAxisDirectionToolStripMenuItem.Text = "Reverse Z-Axis Direction"
        '
        'ZAxisToolStripMenuItem
        '
        Me.ZAxisToolStripMenuItem.CheckOnClick = True
        Me.ZAxisToolStripMenuItem.Name = "ZAxisToolStripMenuItem"
        Me.ZAxisToolStripMenuItem.Size = New System.Drawing.Size(246, 26)
        Me.ZAxisToolStripMenuItem.Text = "Z-Axis (Jog Control)"
        '
        'RotaryAxisToolStripMenuItem
        '
        Me.RotaryAxisToolStripMenuItem.Enabled = False
        Me.RotaryAxisToolStripMenuItem.Name = "RotaryAxisToolStripMenuItem"
        Me.RotaryAxisToolStripMenuItem.Size = New System.Drawing.Size(246, 26)
        Me.RotaryAxisToolStripMenuItem.Text = "Rotary Axis Enabled"
        '
        'ResetWorkpieceOriginToolStripMenuItem
        '
        Me.ResetWorkpieceOriginToolStripMenuItem.Checked = True
        Me.ResetWorkpieceOriginToolStripMenuItem.CheckOnClick = True
        Me.ResetWorkpieceOriginToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ResetWorkpieceOriginToolStripMenuItem.Name = "ResetWorkpieceOriginToolStripMenuItem"
        Me.ResetWorkpieceOriginToolStripMenuItem.Size = New System.Drawing.Size(246, 26)
        Me.ResetWorkpieceOriginToolStripMenuItem.Text = "Reset Workpiece Origin"
        '
        'MicroprocessorToolStripMenuItem
        '
        Me.MicroprocessorToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NanoToolStripMenuItem, Me.MegaToolStripMenuItem})
        Me.MicroprocessorToolStripMenuItem.Name = "MicroprocessorToolStripMenuItem"
        Me.MicroprocessorToolStripMenuItem.Size = New System.Drawing.Size(246, 26)
        Me.MicroprocessorToolStripMenuItem.Text = "Microprocessor"
        '
        'NanoToolStripMenuItem
        '
        Me.NanoToolStripMenuItem.Checked = True
        Me.NanoToolStripMenuItem.CheckOnClick = True
        Me.NanoToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.NanoToolStripMenuItem.Name = "NanoToolStripMenuItem"
        Me.NanoToolStripMenuItem.Size = New System.Drawing.Size(122, 26)
        Me.NanoToolStripMenuItem.Text = "Nano"
        '
        'MegaToolStripMenuItem
        '
        Me.MegaToolStripMenuItem.CheckOnClick = True
        Me.MegaToolStripMenuItem.Name = "MegaToolStripMenuItem"
        Me.MegaToolStripMenuItem.Size = New System.Drawing.Size(122, 26)
        Me.MegaToolStripMenuItem.Text = "Mega"
        '
        'PostProcessorToolStripMenuItem
        '
        Me.PostProcessorToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GrbldefaultToolStripMenuItem, Me.BenboxToolStripMenuItem, Me.LaserBotExperimentalToolStripMenuItem, Me.LaserD12ToolStripMenuItem})
        Me.PostProcessorToolStripMenuItem.Name = "PostProcessorToolStripMenuItem"
        Me.PostProcessorToolStripMenuItem.Size = New System.Drawing.Size(246, 26)
        Me.PostProcessorToolStripMenuItem.Text = "Post Processor"
        '
        'GrbldefaultToolStripMenuItem
        '
        Me.GrbldefaultToolStripMenuItem.Checked = True
        Me.GrbldefaultToolStripMenuItem.CheckOnClick = True
        Me.GrbldefaultToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.GrbldefaultToolStripMenuItem.Name = "GrbldefaultToolStripMenuItem"
        Me.GrbldefaultToolStripMenuItem.Size = New System.Drawing.Size(163, 26)
        Me.GrbldefaultToolStripMenuItem.Text = "Grbl (S)"
        '
        'BenboxToolStripMenuItem
        '
        Me.BenboxToolStripMenuItem.CheckOnClick = True
        Me.BenboxToolStripMenuItem.Name = "BenboxToolStripMenuItem"
        Me.BenboxToolStripMenuItem.Size = New System.Drawing.Size(163, 26)
        Me.BenboxToolStripMenuItem.Text = "Benbox (L)"
        '
        'LaserBotExperimentalToolStripMenuItem
        '
        Me.LaserBotExperimentalToolStripMenuItem.CheckOnClick = True
        Me.LaserBotExperimentalToolStripMenuItem.Name = "LaserBotExperimentalToolStripMenuItem"
        Me.LaserBotExperimentalToolStripMenuItem.Size = New System.Drawing.Size(163, 26)
        Me.LaserBotExperimentalToolStripMenuItem.Text = "LaserBot (P)"
        '
        'LaserD12ToolStripMenuItem
        '
        Me.LaserD12ToolStripMenuItem.CheckOnClick = True
        Me.LaserD12ToolStripMenuItem.Name = "LaserD12ToolStripMenuItem"
        Me.LaserD12ToolStripMenuItem.Size = New System.Drawing.Size(163, 26)
        Me.LaserD12ToolStripMenuItem.Text = "Laser D12"
        '
        'PortAdvancedToolStripMenuItem
        '
        Me.PortAdvancedToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConstantPowerRateToolStripMenuItem, Me.EstimatedTimeRemainingToolStripMenuItem, Me.JogRapidFeedToolStripMenuItem, Me.HoldPositionToolStripMenuItem, Me.FastStatusToolStripMenuItem, Me.ReducedAccelerationToolStripMenuItem, Me.MachineSizeToolStripMenuItem, Me.DTRToolStripMenuItem, Me.FailSafeModeToolStripMenuItem, Me.LaserModeToolStripMenuItem})
        Me.PortAdvancedToolStripMenuItem.Name = "PortAdvancedToolStripMenuItem"
        Me.PortAdvancedToolStripMenuItem.Size = New System.Drawing.Size(246, 26)
        Me.PortAdvancedToolStripMenuItem.Text = "Advanced"
        '
        'ConstantPowerRateToolStripMenuItem
        '
        Me.ConstantPowerRateToolStripMenuItem.CheckOnClick = True
        Me.ConstantPowerRateToolStripMenuItem.Name = "ConstantPowerRateToolStripMenuItem"
        Me.ConstantPowerRateToolStripMenuItem.Size = New System.Drawing.Size(262, 26)
        Me.ConstantPowerRateToolStripMenuItem.Text = "Dynamic Laser Power"
        '
        'EstimatedTimeRemainingToolStripMenuItem
        '
        Me.EstimatedTimeRemainingToolStripMenuItem.CheckOnClick = True
        Me.EstimatedTimeRemainingToolStripMenuItem.Name = "EstimatedTimeRemainingToolStripMenuItem"
        Me.EstimatedTimeRemainingToolStripMenuItem.Size = New System.Drawing.Size(262, 26)
        Me.EstimatedTimeRemainingToolStripMenuItem.Text = "Estimated Time Remaining"
        '
        'JogRapidFeedToolStripMenuItem
        '
        Me.JogRapidFeedToolStripMenuItem.CheckOnClick = True
        Me.JogRapidFeedToolStripMenuItem.Name = "JogRapidFeedToolStripMenuItem"
        Me.JogRapidFeedToolStripMenuItem.Size = New System.Drawing.Size(262, 26)
        Me.JogRapidFeedToolStripMenuItem.Text = "Jog Rapid Feed"
        '
        'HoldPositionToolStripMenuItem
        '
        Me.HoldPositionToolStripMenuItem.CheckOnClick = True
        Me.HoldPositionToolStripMenuItem.Name = "HoldPositionToolStripMenuItem"
        Me.HoldPositionToolStripMenuItem.Size = New System.Drawing.Size(262, 26)
        Me.HoldPositionToolStripMenuItem.Text = "Hold Position"
        '
        'FastStatusToolStripMenuItem
        '
        Me.FastStatusToolStripMenuItem.CheckOnClick = True
        Me.FastStatusToolStripMenuItem.Name = "FastStatusToolStripMenuItem"
        Me.FastStatusToolStripMenuItem.Size = New System.Drawing.Size(262, 26)
        Me.FastStatusToolStripMenuItem.Text = "Fast Status"
        '
        'ReducedAccelerationToolStripMenuItem
        '
        Me.ReducedAccelerationToolStripMenuItem.Name = "ReducedAccelerationToolStripMenuItem"
        Me.ReducedAccelerationToolStripMenuItem.Size = New System.Drawing.Size(262, 26)
        Me.ReducedAccelerationToolStripMenuItem.Text = "Reduced Acceleration"
        '
        'MachineSizeToolStripMenuItem
        '
        Me.MachineSizeToolStripMenuItem.Name = "MachineSizeToolStripMenuItem"
        Me.MachineSizeToolStripMenuItem.Size = New System.Drawing.Size(262, 26)
        Me.MachineSizeToolStripMenuItem.Text = "Machine Size"
        '
        'DTRToolStripMenuItem
        '
        Me.DTRToolStripMenuItem.Checked = True
        Me.DTRToolStripMenuItem.CheckOnClick = True
        Me.DTRToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.DTRToolStripMenuItem.Name = "DTRToolStripMenuItem"
        Me.DTRToolStripMenuItem.Size = New System.Drawing.Size(262, 26)
        Me.DTRToolStripMenuItem.Text = "DTR"
        '
        'FailSafeModeToolStripMenuItem
        '
        Me.FailSafeModeToolStripMenuItem.Checked = True
        Me.FailSafeModeToolStripMenuItem.CheckOnClick = True
        Me.FailSafeModeToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.FailSafeModeToolStripMenuItem.Name = "FailSafeModeToolStripMenuItem"
        Me.FailSafeModeToolStripMenuItem.Size = New System.Drawing.Size(262, 26)
        Me.FailSafeModeToolStripMenuItem.Text = "Fail-Safe Mode"
        '
        'LaserModeToolStripMenuItem
        '
        Me.LaserModeToolStripMenuItem.Checked = True
        Me.LaserModeToolStripMenuItem.CheckOnClick = True
        Me.LaserModeToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.LaserModeToolStripMenuItem.Name = "LaserModeToolStripMenuItem"
        Me.LaserModeToolStripMenuItem.Size = New System.Drawing.Size(262, 26)
        Me.LaserModeToolStripMenuItem.Text = "Laser Mode"
        '
        'PresetsToolStripMenuItem
        '
        Me.PresetsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Default1ToolStripMenuItem, Me.Default2ToolStripMenuItem, Me.Default3ToolStripMenuItem, Me.Default4ToolStripMenuItem, Me.Default5ToolStripMenuItem, Me.Default6ToolStripMenuItem, Me.UseMachinePositionsToolStripMenuItem})
        Me.PresetsToolStripMenuItem.Name = "PresetsToolStripMenuItem"
        Me.PresetsToolStripMenuItem.Size = New System.Drawing.Size(67, 24)
        Me.PresetsToolStripMenuItem.Text = "Presets"
        '
        'Default1ToolStripMenuItem
        '
        Me.Default1ToolStripMenuItem.Name = "Default1ToolStripMenuItem"
        Me.Default1ToolStripMenuItem.Size = New System.Drawing.Size(231, 26)
        Me.Default1ToolStripMenuItem.Text = "Machine Home"
        '
        'Default2ToolStripMenuItem
        '
        Me.Default2ToolStripMenuItem.Name = "Default2ToolStripMenuItem"
        Me.Default2ToolStripMenuItem.Size = New System.Drawing.Size(231, 26)
        Me.Default2ToolStripMenuItem.Text = "Load Position"
        '
        'Default3ToolStripMenuItem
        '
        Me.Default3ToolStripMenuItem.Name = "Default3ToolStripMenuItem"
        Me.Default3ToolStripMenuItem.Size = New System.Drawing.Size(231, 26)
        Me.Default3ToolStripMenuItem.Text = "Preset 3"
        '
        'Default4ToolStripMenuItem
        '
        Me.Default4ToolStripMenuItem.Name = "Default4ToolStripMenuItem"
        Me.Default4ToolStripMenuItem.Size = New System.Drawing.Size(231, 26)
        Me.Default4ToolStripMenuItem.Text = "Preset 4"
        '
        'Default5ToolStripMenuItem
        '
        Me.Default5ToolStripMenuItem.Name = "Default5ToolStripMenuItem"
        Me.Default5ToolStripMenuItem.Size = New System.Drawing.Size(231, 26)
        Me.Default5ToolStripMenuItem.Text = "Preset 5"
        '
        'Default6ToolStripMenuItem
        '
        Me.Default6ToolStripMenuItem.Name = "Default6ToolStripMenuItem"
        Me.Default6ToolStripMenuItem.Size = New System.Drawing.Size(231, 26)
        Me.Default6ToolStripMenuItem.Text = "Preset 6"
        '
        'UseMachinePositionsToolStripMenuItem
        '
        Me.UseMachinePositionsToolStripMenuItem.Checked = True
        Me.UseMachinePositionsToolStripMenuItem.CheckOnClick = True
        Me.UseMachinePositionsToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.UseMachinePositionsToolStripMenuItem.Name = "UseMachinePositionsToolStripMenuItem"
        Me.UseMachinePositionsToolStripMenuItem.Size = New System.Drawing.Size(231, 26)
        Me.UseMachinePositionsToolStripMenuItem.Text = "Use Machine Positions"
        '
        'GCodeToolStripMenuItem
        '
        Me.GCodeToolStripMenuItem.CheckOnClick = True
        Me.GCodeToolStripMenuItem.Name = "GCodeToolStripMenuItem"
        Me.GCodeToolStripMenuItem.Size = New System.Drawing.Size(72, 24)
        Me.GCodeToolStripMenuItem.Text = "G-Code"
        Me.GCodeToolStripMenuItem.Visible = False
        '
        'RunStatusTimer
        '
        Me.RunStatusTimer.Interval = 1000
        '
        'Form3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(764, 570)
        Me.Controls.Add(Me.StopSendButton)
        Me.Controls.Add(Me.aProgressBarSent)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.UserSendTB)
        Me.Controls.Add(Me.DebugCB)
        Me.Controls.Add(Me.ControlsPanel)
        Me.Controls.Add(Me.BufferPanel)
        Me.Controls.Add(Me.GcodeSim)
        Me.Controls.Add(Me.MessageTB)
        Me.Controls.Add(Me.EMOButton)
        Me.Controls.Add(Me.SendGCode)
        Me.Controls.Add(Me.GCodeTB)
        Me.Controls.Add(Me.LCMenuStrip)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.LCMenuStrip
        Me.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.MinimumSize = New System.Drawing.Size(782, 615)
        Me.Name = "Form3"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ValleRio Controller"
        Me.JogPanel.ResumeLayout(False)
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XYPanel.ResumeLayout(False)
        Me.XYPanel.PerformLayout()
        Me.ConnectPanel.ResumeLayout(False)
        Me.StepPanel.ResumeLayout(False)
        Me.LaserPanel.ResumeLayout(False)
        Me.ControlsPanel.ResumeLayout(False)
        Me.FROPanel.ResumeLayout(False)
        Me.LCMenuStrip.ResumeLayout(False)
        Me.LCMenuStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
