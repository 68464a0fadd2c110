Imports System
Imports System.IO
Imports System.IO.Ports
Imports System.Management
Imports System.ComponentModel
Imports System.Security.Permissions
Imports System.Threading
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices.Marshal

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.PBOriginal = New System.Windows.Forms.PictureBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportDXFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportPLTHPGLToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportGBRToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConvertPDFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveGCodeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SketchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SketchTemplateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ControlLaserToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClearToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AdjustmentsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TraceImageToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AutoTraceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RotateCWToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RotateCCWToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FlipHToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FlipVerticalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InvertToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.AutoZoomToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.OverlayDetailsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ModeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BW1bitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DitheredToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GrayscaleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.HorizontalScanningToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DiagonalEngravingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.PhotoModeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VelocityModeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.SketchFilledToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SketchPseudoFilledToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SketchPlusOverlayToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MultiPassToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OffToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.XToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.XToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.XToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.XToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.XToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.XToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.XToolStripMenuItem8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.XToolStripMenuItem9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.XToolStripMenuItem10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CustomToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripTextBox1 = New System.Windows.Forms.ToolStripTextBox()
        Me.CoolDownDelaysecsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripTextBox2 = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CenterOriginToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AbsoluteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CornerStartPointToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LowerLeftDefaultToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LowerRightToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UpperLeftToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UpperRightToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SkipBlankLinesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.LaserEnableZAxisToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CNCModeZToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.FeedRateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LaserPowerminToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ResolutionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OutputSizeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ThresholdBWToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ImageOptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BiDirectionalScanningToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RapidBlankToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SkipSolidLinesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OverScanToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TransparencyToWhiteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DXFOptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RelocateOriginToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DXFOptimizerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AllowReverseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChangeStartPointToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UseLayersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteDuplicatesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AdvancedAutoJoinToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OverrideDXFUnitsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ForceConversionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DXFColorsForFeedRateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UseAbsoluteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AbsCPA = New System.Windows.Forms.ToolStripTextBox()
        Me.VectorFeedRateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LaserPowerVFRToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SwapXYToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VFRPercentage = New System.Windows.Forms.ToolStripTextBox()
        Me.IgnoreBulgesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReverseDXFPathsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReverseDXFSegmentsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SkipMinimumPowerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AdvancedSettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SilentModeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SkipSketchTemplateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EndProgramM30ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GerberOptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GBRMetricUnitsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IgnoreAperture = New System.Windows.Forms.ToolStripMenuItem()
        Me.SkipBlankApertureToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GBRLoadDrill = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PseudoFillOptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VerticalLinesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DiagonalLinesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CrossHatchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NarrowSpacingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WideSpacingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CustomSpacingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.hatchcustomspacingvalue = New System.Windows.Forms.ToolStripTextBox()
        Me.ExcludeOutlineToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FilledcheckToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AntiAliasDisplayToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KeepDisplayOnToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InsomniaModeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DisableImageAdjustmentsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProfilesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Default1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Default2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Default3ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Default4ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Default5ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Default6ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ManualToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.YouTubeChannelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SamplesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GreyscaleImageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MmSquareToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MmSquareToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MmDiameterCircleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PowerLineToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SerpentinePatternToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChangeLanguageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AutomaticToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EnglishToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GermanToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ItalianToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpanishToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FrenchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PortugueseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NorwegianToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DutchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SwedishToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PolishToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResetDefaultsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SecurityDongleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RegisterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.ImageLabel = New System.Windows.Forms.Label()
        Me.OutputLabel = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.OLabel = New System.Windows.Forms.Label()
        Me.PLabel = New System.Windows.Forms.Label()
        Me.FLabel = New System.Windows.Forms.Label()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton15 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton16 = New System.Windows.Forms.ToolStripButton()
        Me.TraceImageToolStripMenuItem = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripDropDownButton1 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.AdjustImageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RotateCWToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.RotateCCWToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.FlipHToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.FlipVToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InvertToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripButton9 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton10 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton5 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton6 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton7 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton11 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton8 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton13 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton12 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton14 = New System.Windows.Forms.ToolStripButton()
        Me.TimeOut = New System.Windows.Forms.Timer(Me.components)
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.OpenSketch = New System.Windows.Forms.ToolStripButton()
        Me.SaveSketch = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton17 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton18 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton19 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton20 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton21 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton22 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton29 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton23 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton30 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripDropDownButton2 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripButton28 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton24 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton31 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton26 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton32 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton33 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton27 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.FontCB = New System.Windows.Forms.ToolStripComboBox()
        Me.FontSize = New System.Windows.Forms.ToolStripComboBox()
        Me.FontStyle = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripButton25 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStrip3 = New System.Windows.Forms.ToolStrip()
        Me.ArcTextBox = New System.Windows.Forms.ToolStripTextBox()
        Me.FontCB2 = New System.Windows.Forms.ToolStripComboBox()
        Me.FontSize2 = New System.Windows.Forms.ToolStripComboBox()
        Me.FontStyle2 = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripButton37 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton38 = New System.Windows.Forms.ToolStripButton()
        Me.ArcTextDirection = New System.Windows.Forms.ToolStripComboBox()
        Me.ArcTextSide = New System.Windows.Forms.ToolStripComboBox()
        Me.ArcTextNumeric = New System.Windows.Forms.NumericUpDown()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        CType(Me.PBOriginal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        Me.ToolStrip3.SuspendLayout()
        CType(Me.ArcTextNumeric, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PBOriginal
        '
        Me.PBOriginal.BackColor = System.Drawing.Color.White
        Me.PBOriginal.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PBOriginal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PBOriginal.Location = New System.Drawing.Point(0, 0)
        Me.PBOriginal.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PBOriginal.Name = "PBOriginal"
        Me.PBOriginal.Size = New System.Drawing.Size(845, 452)
        Me.PBOriginal.TabIndex = 0
        Me.PBOriginal.TabStop = False
        '
        'StatusStrip1
        '
        Me.StatusStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 530)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(852, 25)
        Me.StatusStrip1.TabIndex = 2
        Me.StatusStrip1.Text = "StatusStrip"
        '
        'ToolStripStatusLabel
        '
        Me.ToolStripStatusLabel.Name = "ToolStripStatusLabel"
        Me.ToolStripStatusLabel.Size = New System.Drawing.Size(106, 20)
        Me.ToolStripStatusLabel.Text = "ToolStripLabel"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.MenuStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.ImageToolStripMenuItem, Me.ModeToolStripMenuItem, Me.SettingsToolStripMenuItem, Me.ProfilesToolStripMenuItem, Me.HelpToolStripMenuItem, Me.RegisterToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(852, 28)
        Me.MenuStrip1.TabIndex = 3
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenToolStripMenuItem, Me.ImportDXFToolStripMenuItem, Me.ImportPLTHPGLToolStripMenuItem, Me.ImportGBRToolStripMenuItem, Me.ConvertPDFToolStripMenuItem, Me.SaveGCodeToolStripMenuItem, Me.SketchToolStripMenuItem, Me.SketchTemplateToolStripMenuItem, Me.ControlLaserToolStripMenuItem, Me.ClearToolStripMenuItem, Me.ToolStripSeparator1, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(44, 24)
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.OpenToolStripMenuItem.Size = New System.Drawing.Size(229, 26)
        Me.OpenToolStripMenuItem.Text = "Open Image..."
        '
        'ImportDXFToolStripMenuItem
        '
        Me.ImportDXFToolStripMenuItem.Name = "ImportDXFToolStripMenuItem"
        Me.ImportDXFToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.ImportDXFToolStripMenuItem.Size = New System.Drawing.Size(229, 26)
        Me.ImportDXFToolStripMenuItem.Text = "Import DXF..."
        '
        'ImportPLTHPGLToolStripMenuItem
        '
        Me.ImportPLTHPGLToolStripMenuItem.Name = "ImportPLTHPGLToolStripMenuItem"
        Me.ImportPLTHPGLToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.ImportPLTHPGLToolStripMenuItem.Size = New System.Drawing.Size(229, 26)
        Me.ImportPLTHPGLToolStripMenuItem.Text = "Import PLT..."
        '
        'ImportGBRToolStripMenuItem
        '
        Me.ImportGBRToolStripMenuItem.Name = "ImportGBRToolStripMenuItem"
        Me.ImportGBRToolStripMenuItem.Size = New System.Drawing.Size(229, 26)
        Me.ImportGBRToolStripMenuItem.Text = "Import GBR..."
        '
        'ConvertPDFToolStripMenuItem
        '
        Me.ConvertPDFToolStripMenuItem.Name = "ConvertPDFToolStripMenuItem"
        Me.ConvertPDFToolStripMenuItem.Size = New System.Drawing.Size(229, 26)
        Me.ConvertPDFToolStripMenuItem.Text = "Convert PDF"
        '
        'SaveGCodeToolStripMenuItem
        '
        Me.SaveGCodeToolStripMenuItem.Name = "SaveGCodeToolStripMenuItem"
        Me.SaveGCodeToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.SaveGCodeToolStripMenuItem.Size = New System.Drawing.Size(229, 26)
        Me.SaveGCodeToolStripMenuItem.Text = "Save G-Code..."
        '
        'SketchToolStripMenuItem
        '
        Me.SketchToolStripMenuItem.Name = "SketchToolStripMenuItem"
        Me.SketchToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.SketchToolStripMenuItem.Size = New System.Drawing.Size(229, 26)
        Me.SketchToolStripMenuItem.Text = "Sketch..."
        '
        'SketchTemplateToolStripMenuItem
        '
        Me.SketchTemplateToolStripMenuItem.Name = "SketchTemplateToolStripMenuItem"
        Me.SketchTemplateToolStripMenuItem.Size = New System.Drawing.Size(229, 26)
        Me.SketchTemplateToolStripMenuItem.Text = "Sketch Template..."
        '
        'ControlLaserToolStripMenuItem
        '
        Me.ControlLaserToolStripMenuItem.Name = "ControlLaserToolStripMenuItem"
        Me.ControlLaserToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
        Me.ControlLaserToolStripMenuItem.Size = New System.Drawing.Size(229, 26)
        Me.ControlLaserToolStripMenuItem.Text = "Control Laser..."
        '
        'ClearToolStripMenuItem
        '
        Me.ClearToolStripMenuItem.Name = "ClearToolStripMenuItem"
        Me.ClearToolStripMenuItem.Size = New System.Drawing.Size(229, 26)
        Me.ClearToolStripMenuItem.Text = "Clear"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(226, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(229, 26)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'ImageToolStripMenuItem
        '
        Me.ImageToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AdjustmentsToolStripMenuItem, Me.TraceImageToolStripMenuItem1, Me.AutoTraceToolStripMenuItem, Me.RotateCWToolStripMenuItem, Me.RotateCCWToolStripMenuItem, Me.FlipHToolStripMenuItem, Me.FlipVerticalToolStripMenuItem, Me.InvertToolStripMenuItem, Me.ToolStripSeparator5, Me.AutoZoomToolStripMenuItem1, Me.OverlayDetailsToolStripMenuItem})
        Me.ImageToolStripMenuItem.Name = "ImageToolStripMenuItem"
        Me.ImageToolStripMenuItem.Size = New System.Drawing.Size(47, 24)
        Me.ImageToolStripMenuItem.Text = "&Edit"
        '
        'AdjustmentsToolStripMenuItem
        '
        Me.AdjustmentsToolStripMenuItem.Name = "AdjustmentsToolStripMenuItem"
        Me.AdjustmentsToolStripMenuItem.Size = New System.Drawing.Size(192, 26)
        Me.AdjustmentsToolStripMenuItem.Text = "&Adjustments..."
        '
        'TraceImageToolStripMenuItem1
        '
        Me.TraceImageToolStripMenuItem1.Name = "TraceImageToolStripMenuItem1"
        Me.TraceImageToolStripMenuItem1.Size = New System.Drawing.Size(192, 26)
        Me.TraceImageToolStripMenuItem1.Text = "Trace Image..."
        '
        'AutoTraceToolStripMenuItem
        '
        Me.AutoTraceToolStripMenuItem.Name = "AutoTraceToolStripMenuItem"
        Me.AutoTraceToolStripMenuItem.Size = New System.Drawing.Size(192, 26)
        Me.AutoTraceToolStripMenuItem.Text = "Auto Trace..."
        '
        'RotateCWToolStripMenuItem
        '
        Me.RotateCWToolStripMenuItem.Name = "RotateCWToolStripMenuItem"
        Me.RotateCWToolStripMenuItem.Size = New System.Drawing.Size(192, 26)
        Me.RotateCWToolStripMenuItem.Text = "&Rotate CW"
        '
        'RotateCCWToolStripMenuItem
        '
        Me.RotateCCWToolStripMenuItem.Name = "RotateCCWToolStripMenuItem"
        Me.RotateCCWToolStripMenuItem.Size = New System.Drawing.Size(192, 26)
        Me.RotateCCWToolStripMenuItem.Text = "Rotat&e CCW"
        '
        'FlipHToolStripMenuItem
        '
        Me.FlipHToolStripMenuItem.Name = "FlipHToolStripMenuItem"
        Me.FlipHToolStripMenuItem.Size = New System.Drawing.Size(192, 26)
        Me.FlipHToolStripMenuItem.Text = "Flip (&Horizontal)"
        '
        'FlipVerticalToolStripMenuItem
        '
        Me.FlipVerticalToolStripMenuItem.Name = "FlipVerticalToolStripMenuItem"
        Me.FlipVerticalToolStripMenuItem.Size = New System.Drawing.Size(192, 26)
        Me.FlipVerticalToolStripMenuItem.Text = "Flip (&Vertical)"
        '
        'InvertToolStripMenuItem
        '
        Me.InvertToolStripMenuItem.Name = "InvertToolStripMenuItem"
        Me.InvertToolStripMenuItem.Size = New System.Drawing.Size(192, 26)
        Me.InvertToolStripMenuItem.Text = "&Invert"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(189, 6)
        '
        'AutoZoomToolStripMenuItem1
        '
        Me.AutoZoomToolStripMenuItem1.Name = "AutoZoomToolStripMenuItem1"
        Me.AutoZoomToolStripMenuItem1.Size = New System.Drawing.Size(192, 26)
        Me.AutoZoomToolStripMenuItem1.Text = "Auto&Zoom"
        '
        'OverlayDetailsToolStripMenuItem
        '
        Me.OverlayDetailsToolStripMenuItem.Name = "OverlayDetailsToolStripMenuItem"
        Me.OverlayDetailsToolStripMenuItem.Size = New System.Drawing.Size(192, 26)
        Me.OverlayDetailsToolStripMenuItem.Text = "&Overlay Details"
        '
        'ModeToolStripMenuItem
        '
        Me.ModeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BW1bitToolStripMenuItem, Me.DitheredToolStripMenuItem, Me.GrayscaleToolStripMenuItem, Me.ToolStripSeparator3, Me.HorizontalScanningToolStripMenuItem, Me.DiagonalEngravingToolStripMenuItem, Me.ToolStripSeparator13, Me.PhotoModeToolStripMenuItem, Me.VelocityModeToolStripMenuItem, Me.ToolStripSeparator17, Me.SketchFilledToolStripMenuItem, Me.SketchPseudoFilledToolStripMenuItem, Me.SketchPlusOverlayToolStripMenuItem})
        Me.ModeToolStripMenuItem.Name = "ModeToolStripMenuItem"
        Me.ModeToolStripMenuItem.Size = New System.Drawing.Size(60, 24)
        Me.ModeToolStripMenuItem.Text = "Mode"
        '
        'BW1bitToolStripMenuItem
        '
        Me.BW1bitToolStripMenuItem.Checked = True
        Me.BW1bitToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.BW1bitToolStripMenuItem.Name = "BW1bitToolStripMenuItem"
        Me.BW1bitToolStripMenuItem.Size = New System.Drawing.Size(224, 26)
        Me.BW1bitToolStripMenuItem.Text = "B/W"
        '
        'DitheredToolStripMenuItem
        '
        Me.DitheredToolStripMenuItem.Name = "DitheredToolStripMenuItem"
        Me.DitheredToolStripMenuItem.Size = New System.Drawing.Size(224, 26)
        Me.DitheredToolStripMenuItem.Text = "Dithered"
        '
        'GrayscaleToolStripMenuItem
        '
        Me.GrayscaleToolStripMenuItem.Name = "GrayscaleToolStripMenuItem"
        Me.GrayscaleToolStripMenuItem.Size = New System.Drawing.Size(224, 26)
        Me.GrayscaleToolStripMenuItem.Text = "Grayscale"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(221, 6)
        '
        'HorizontalScanningToolStripMenuItem
        '
        Me.HorizontalScanningToolStripMenuItem.Checked = True
        Me.HorizontalScanningToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.HorizontalScanningToolStripMenuItem.Name = "HorizontalScanningToolStripMenuItem"
        Me.HorizontalScanningToolStripMenuItem.Size = New System.Drawing.Size(224, 26)
        Me.HorizontalScanningToolStripMenuItem.Text = "Horizontal Engraving"
        '
        'DiagonalEngravingToolStripMenuItem
        '
        Me.DiagonalEngravingToolStripMenuItem.Name = "DiagonalEngravingToolStripMenuItem"
        Me.DiagonalEngravingToolStripMenuItem.Size = New System.Drawing.Size(224, 26)
        Me.DiagonalEngravingToolStripMenuItem.Text = "Diagonal Engraving"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(221, 6)
        '
        'PhotoModeToolStripMenuItem
        '
        Me.PhotoModeToolStripMenuItem.CheckOnClick = True
        Me.PhotoModeToolStripMenuItem.Name = "PhotoModeToolStripMenuItem"
        Me.PhotoModeToolStripMenuItem.Size = New System.Drawing.Size(224, 26)
        Me.PhotoModeToolStripMenuItem.Text = "Photo Mode"
        '
        'VelocityModeToolStripMenuItem
        '
        Me.VelocityModeToolStripMenuItem.CheckOnClick = True
        Me.VelocityModeToolStripMenuItem.Name = "VelocityModeToolStripMenuItem"
        Me.VelocityModeToolStripMenuItem.Size = New System.Drawing.Size(224, 26)
        Me.VelocityModeToolStripMenuItem.Text = "Velocity Mode"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(221, 6)
        '
        'SketchFilledToolStripMenuItem
        '
        Me.SketchFilledToolStripMenuItem.CheckOnClick = True
        Me.SketchFilledToolStripMenuItem.Name = "SketchFilledToolStripMenuItem"
        Me.SketchFilledToolStripMenuItem.Size = New System.Drawing.Size(224, 26)
        Me.SketchFilledToolStripMenuItem.Text = "Sketch (Filled)"
        '
        'SketchPseudoFilledToolStripMenuItem
        '
        Me.SketchPseudoFilledToolStripMenuItem.CheckOnClick = True
        Me.SketchPseudoFilledToolStripMenuItem.Name = "SketchPseudoFilledToolStripMenuItem"
        Me.SketchPseudoFilledToolStripMenuItem.Size = New System.Drawing.Size(224, 26)
        Me.SketchPseudoFilledToolStripMenuItem.Text = "Sketch (Hatch)"
        '
        'SketchPlusOverlayToolStripMenuItem
        '
        Me.SketchPlusOverlayToolStripMenuItem.Name = "SketchPlusOverlayToolStripMenuItem"
        Me.SketchPlusOverlayToolStripMenuItem.Size = New System.Drawing.Size(224, 26)
        Me.SketchPlusOverlayToolStripMenuItem.Text = "Sketch Plus (Overlay)"
        '
        'SettingsToolStripMenuItem
        '
        Me.SettingsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MultiPassToolStripMenuItem, Me.CoolDownDelaysecsToolStripMenuItem, Me.ToolStripSeparator15, Me.ToolStripMenuItem1, Me.CenterOriginToolStripMenuItem, Me.CornerStartPointToolStripMenuItem, Me.SkipBlankLinesToolStripMenuItem, Me.ToolStripSeparator11, Me.LaserEnableZAxisToolStripMenuItem, Me.CNCModeZToolStripMenuItem, Me.ToolStripSeparator6, Me.FeedRateToolStripMenuItem, Me.LaserPowerminToolStripMenuItem, Me.ToolStripSeparator2, Me.ResolutionToolStripMenuItem, Me.OutputSizeToolStripMenuItem, Me.ThresholdBWToolStripMenuItem, Me.ToolStripSeparator4, Me.ImageOptionsToolStripMenuItem, Me.DXFOptionsToolStripMenuItem, Me.AdvancedSettingsToolStripMenuItem})
        Me.SettingsToolStripMenuItem.Name = "SettingsToolStripMenuItem"
        Me.SettingsToolStripMenuItem.Size = New System.Drawing.Size(74, 24)
        Me.SettingsToolStripMenuItem.Text = "&Settings"
        '
        'MultiPassToolStripMenuItem
        '
        Me.MultiPassToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OffToolStripMenuItem, Me.XToolStripMenuItem2, Me.XToolStripMenuItem3, Me.XToolStripMenuItem4, Me.XToolStripMenuItem5, Me.XToolStripMenuItem6, Me.XToolStripMenuItem7, Me.XToolStripMenuItem8, Me.XToolStripMenuItem9, Me.XToolStripMenuItem10, Me.CustomToolStripMenuItem, Me.ToolStripTextBox1})
        Me.MultiPassToolStripMenuItem.Name = "MultiPassToolStripMenuItem"
        Me.MultiPassToolStripMenuItem.Size = New System.Drawing.Size(215, 26)
        Me.MultiPassToolStripMenuItem.Text = "Multi-Pass (Vector)"
        '
        'OffToolStripMenuItem
        '
        Me.OffToolStripMenuItem.Checked = True
        Me.OffToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.OffToolStripMenuItem.Name = "OffToolStripMenuItem"
        Me.OffToolStripMenuItem.Size = New System.Drawing.Size(166, 26)
        Me.OffToolStripMenuItem.Text = "Off"
        '
        'XToolStripMenuItem2
        '
        Me.XToolStripMenuItem2.Name = "XToolStripMenuItem2"
        Me.XToolStripMenuItem2.Size = New System.Drawing.Size(166, 26)
        Me.XToolStripMenuItem2.Text = "2"
        '
        'XToolStripMenuItem3
        '
        Me.XToolStripMenuItem3.Name = "XToolStripMenuItem3"
        Me.XToolStripMenuItem3.Size = New System.Drawing.Size(166, 26)
        Me.XToolStripMenuItem3.Text = "3"
        '
        'XToolStripMenuItem4
        '
        Me.XToolStripMenuItem4.Name = "XToolStripMenuItem4"
        Me.XToolStripMenuItem4.Size = New System.Drawing.Size(166, 26)
        Me.XToolStripMenuItem4.Text = "4"
        '
        'XToolStripMenuItem5
        '
        Me.XToolStripMenuItem5.Name = "XToolStripMenuItem5"
        Me.XToolStripMenuItem5.Size = New System.Drawing.Size(166, 26)
        Me.XToolStripMenuItem5.Text = "5"
        '
        'XToolStripMenuItem6
        '
        Me.XToolStripMenuItem6.Name = "XToolStripMenuItem6"
        Me.XToolStripMenuItem6.Size = New System.Drawing.Size(166, 26)
        Me.XToolStripMenuItem6.Text = "6"
        '
        'XToolStripMenuItem7
        '
        Me.XToolStripMenuItem7.Name = "XToolStripMenuItem7"
        Me.XToolStripMenuItem7.Size = New System.Drawing.Size(166, 26)
        Me.XToolStripMenuItem7.Text = "7"
        '
        'XToolStripMenuItem8
        '
        Me.XToolStripMenuItem8.Name = "XToolStripMenuItem8"
        Me.XToolStripMenuItem8.Size = New System.Drawing.Size(166, 26)
        Me.XToolStripMenuItem8.Text = "8"
        '
        'XToolStripMenuItem9
        '
        Me.XToolStripMenuItem9.Name = "XToolStripMenuItem9"
        Me.XToolStripMenuItem9.Size = New System.Drawing.Size(166, 26)
        Me.XToolStripMenuItem9.Text = "9"
        '
        'XToolStripMenuItem10
        '
        Me.XToolStripMenuItem10.Name = "XToolStripMenuItem10"
        Me.XToolStripMenuItem10.Size = New System.Drawing.Size(166, 26)
        Me.XToolStripMenuItem10.Text = "10"
        '
        'CustomToolStripMenuItem
        '
        Me.CustomToolStripMenuItem.Name = "CustomToolStripMenuItem"
        Me.CustomToolStripMenuItem.Size = New System.Drawing.Size(166, 26)
        Me.CustomToolStripMenuItem.Text = "Custom"
        '
        'ToolStripTextBox1
        '
        Me.ToolStripTextBox1.Name = "ToolStripTextBox1"
        Me.ToolStripTextBox1.Size = New System.Drawing.Size(100, 27)
        Me.ToolStripTextBox1.Text = "20"
        '
        'CoolDownDelaysecsToolStripMenuItem
        '
        Me.CoolDownDelaysecsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripTextBox2})
        Me.CoolDownDelaysecsToolStripMenuItem.Enabled = False
        Me.CoolDownDelaysecsToolStripMenuItem.Name = "CoolDownDelaysecsToolStripMenuItem"
        Me.CoolDownDelaysecsToolStripMenuItem.Size = New System.Drawing.Size(215, 26)
        Me.CoolDownDelaysecsToolStripMenuItem.Text = "Cool Down Delay"
        '
        'ToolStripTextBox2
        '
        Me.ToolStripTextBox2.Name = "ToolStripTextBox2"
        Me.ToolStripTextBox2.Size = New System.Drawing.Size(100, 27)
        Me.ToolStripTextBox2.Text = "0"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(212, 6)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(215, 26)
        Me.ToolStripMenuItem1.Text = "Engrave Frame"
        '
        'CenterOriginToolStripMenuItem
        '
        Me.CenterOriginToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AbsoluteToolStripMenuItem})
        Me.CenterOriginToolStripMenuItem.Name = "CenterOriginToolStripMenuItem"
        Me.CenterOriginToolStripMenuItem.Size = New System.Drawing.Size(215, 26)
        Me.CenterOriginToolStripMenuItem.Text = "Center (Start Point)"
        '
        'AbsoluteToolStripMenuItem
        '
        Me.AbsoluteToolStripMenuItem.CheckOnClick = True
        Me.AbsoluteToolStripMenuItem.Name = "AbsoluteToolStripMenuItem"
        Me.AbsoluteToolStripMenuItem.Size = New System.Drawing.Size(143, 26)
        Me.AbsoluteToolStripMenuItem.Text = "Absolute"
        '
        'CornerStartPointToolStripMenuItem
        '
        Me.CornerStartPointToolStripMenuItem.Checked = True
        Me.CornerStartPointToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CornerStartPointToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LowerLeftDefaultToolStripMenuItem, Me.LowerRightToolStripMenuItem, Me.UpperLeftToolStripMenuItem, Me.UpperRightToolStripMenuItem})
        Me.CornerStartPointToolStripMenuItem.Name = "CornerStartPointToolStripMenuItem"
        Me.CornerStartPointToolStripMenuItem.Size = New System.Drawing.Size(215, 26)
        Me.CornerStartPointToolStripMenuItem.Text = "Corner (Start Point)"
        '
        'LowerLeftDefaultToolStripMenuItem
        '
        Me.LowerLeftDefaultToolStripMenuItem.Checked = True
        Me.LowerLeftDefaultToolStripMenuItem.CheckOnClick = True
        Me.LowerLeftDefaultToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.LowerLeftDefaultToolStripMenuItem.Name = "LowerLeftDefaultToolStripMenuItem"
        Me.LowerLeftDefaultToolStripMenuItem.Size = New System.Drawing.Size(216, 26)
        Me.LowerLeftDefaultToolStripMenuItem.Text = "Lower Left (Default)"
        '
        'LowerRightToolStripMenuItem
        '
        Me.LowerRightToolStripMenuItem.CheckOnClick = True
        Me.LowerRightToolStripMenuItem.Name = "LowerRightToolStripMenuItem"
        Me.LowerRightToolStripMenuItem.Size = New System.Drawing.Size(216, 26)
        Me.LowerRightToolStripMenuItem.Text = "Lower Right"
        '
        'UpperLeftToolStripMenuItem
        '
        Me.UpperLeftToolStripMenuItem.CheckOnClick = True
        Me.UpperLeftToolStripMenuItem.Name = "UpperLeftToolStripMenuItem"
        Me.UpperLeftToolStripMenuItem.Size = New System.Drawing.Size(216, 26)
        Me.UpperLeftToolStripMenuItem.Text = "Upper Left"
        '
        'UpperRightToolStripMenuItem
        '
        Me.UpperRightToolStripMenuItem.CheckOnClick = True
        Me.UpperRightToolStripMenuItem.Name = "UpperRightToolStripMenuItem"
        Me.UpperRightToolStripMenuItem.Size = New System.Drawing.Size(216, 26)
        Me.UpperRightToolStripMenuItem.Text = "Upper Right"
        '
        'SkipBlankLinesToolStripMenuItem
        '
        Me.SkipBlankLinesToolStripMenuItem.Checked = True
        Me.SkipBlankLinesToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.SkipBlankLinesToolStripMenuItem.Name = "SkipBlankLinesToolStripMenuItem"
        Me.SkipBlankLinesToolStripMenuItem.Size = New System.Drawing.Size(215, 26)
        Me.SkipBlankLinesToolStripMenuItem.Text = "Skip Blank Lines"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(212, 6)
        '
        'LaserEnableZAxisToolStripMenuItem
        '
        Me.LaserEnableZAxisToolStripMenuItem.Name = "LaserEnableZAxisToolStripMenuItem"
        Me.LaserEnableZAxisToolStripMenuItem.Size = New System.Drawing.Size(215, 26)
        Me.LaserEnableZAxisToolStripMenuItem.Text = "Laser (Z-Axis Focus)"
        '
        'CNCModeZToolStripMenuItem
        '
        Me.CNCModeZToolStripMenuItem.Name = "CNCModeZToolStripMenuItem"
        Me.CNCModeZToolStripMenuItem.Size = New System.Drawing.Size(215, 26)
        Me.CNCModeZToolStripMenuItem.Text = "CNC Mode (Z-Axis)"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(212, 6)
        '
        'FeedRateToolStripMenuItem
        '
        Me.FeedRateToolStripMenuItem.Name = "FeedRateToolStripMenuItem"
        Me.FeedRateToolStripMenuItem.Size = New System.Drawing.Size(215, 26)
        Me.FeedRateToolStripMenuItem.Text = "Feed Rate..."
        '
        'LaserPowerminToolStripMenuItem
        '
        Me.LaserPowerminToolStripMenuItem.Name = "LaserPowerminToolStripMenuItem"
        Me.LaserPowerminToolStripMenuItem.Size = New System.Drawing.Size(215, 26)
        Me.LaserPowerminToolStripMenuItem.Text = "Laser Power..."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(212, 6)
        '
        'ResolutionToolStripMenuItem
        '
        Me.ResolutionToolStripMenuItem.Name = "ResolutionToolStripMenuItem"
        Me.ResolutionToolStripMenuItem.Size = New System.Drawing.Size(215, 26)
        Me.ResolutionToolStripMenuItem.Text = "Resolution..."
        '
        'OutputSizeToolStripMenuItem
        '
        Me.OutputSizeToolStripMenuItem.Name = "OutputSizeToolStripMenuItem"
        Me.OutputSizeToolStripMenuItem.Size = New System.Drawing.Size(215, 26)
        Me.OutputSizeToolStripMenuItem.Text = "Output Size..."
        '
        'ThresholdBWToolStripMenuItem
        '
        Me.ThresholdBWToolStripMenuItem.Name = "ThresholdBWToolStripMenuItem"
        Me.ThresholdBWToolStripMenuItem.Size = New System.Drawing.Size(215, 26)
        Me.ThresholdBWToolStripMenuItem.Text = "Threshold (B/W)"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(212, 6)
        '
        'ImageOptionsToolStripMenuItem
        '
        Me.ImageOptionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BiDirectionalScanningToolStripMenuItem, Me.RapidBlankToolStripMenuItem, Me.SkipSolidLinesToolStripMenuItem, Me.OverScanToolStripMenuItem, Me.TransparencyToWhiteToolStripMenuItem})
        Me.ImageOptionsToolStripMenuItem.Name = "ImageOptionsToolStripMenuItem"
        Me.ImageOptionsToolStripMenuItem.Size = New System.Drawing.Size(215, 26)
        Me.ImageOptionsToolStripMenuItem.Text = "Image Options"
        '
        'BiDirectionalScanningToolStripMenuItem
        '
        Me.BiDirectionalScanningToolStripMenuItem.Checked = True
        Me.BiDirectionalScanningToolStripMenuItem.CheckOnClick = True
        Me.BiDirectionalScanningToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.BiDirectionalScanningToolStripMenuItem.Name = "BiDirectionalScanningToolStripMenuItem"
        Me.BiDirectionalScanningToolStripMenuItem.Size = New System.Drawing.Size(240, 26)
        Me.BiDirectionalScanningToolStripMenuItem.Text = "Bi-Directional Scanning"
        '
        'RapidBlankToolStripMenuItem
        '
        Me.RapidBlankToolStripMenuItem.CheckOnClick = True
        Me.RapidBlankToolStripMenuItem.Name = "RapidBlankToolStripMenuItem"
        Me.RapidBlankToolStripMenuItem.Size = New System.Drawing.Size(240, 26)
        Me.RapidBlankToolStripMenuItem.Text = "Rapid Skip Blank"
        '
        'SkipSolidLinesToolStripMenuItem
        '
        Me.SkipSolidLinesToolStripMenuItem.CheckOnClick = True
        Me.SkipSolidLinesToolStripMenuItem.Name = "SkipSolidLinesToolStripMenuItem"
        Me.SkipSolidLinesToolStripMenuItem.Size = New System.Drawing.Size(240, 26)
        Me.SkipSolidLinesToolStripMenuItem.Text = "Skip Solid Lines"
        '
        'OverScanToolStripMenuItem
        '
        Me.OverScanToolStripMenuItem.CheckOnClick = True
        Me.OverScanToolStripMenuItem.Name = "OverScanToolStripMenuItem"
        Me.OverScanToolStripMenuItem.Size = New System.Drawing.Size(240, 26)
        Me.OverScanToolStripMenuItem.Text = "Over-Scan"
        '
        'TransparencyToWhiteToolStripMenuItem
        '
        Me.TransparencyToWhiteToolStripMenuItem.Checked = True
        Me.TransparencyToWhiteToolStripMenuItem.CheckOnClick = True
        Me.TransparencyToWhiteToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.TransparencyToWhiteToolStripMenuItem.Name = "TransparencyToWhiteToolStripMenuItem"
        Me.TransparencyToWhiteToolStripMenuItem.Size = New System.Drawing.Size(240, 26)
        Me.TransparencyToWhiteToolStripMenuItem.Text = "Transparency to White"
        '
        'DXFOptionsToolStripMenuItem
        '
        Me.DXFOptionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RelocateOriginToolStripMenuItem, Me.DXFOptimizerToolStripMenuItem, Me.OverrideDXFUnitsToolStripMenuItem, Me.DXFColorsForFeedRateToolStripMenuItem, Me.UseAbsoluteToolStripMenuItem, Me.VectorFeedRateToolStripMenuItem, Me.IgnoreBulgesToolStripMenuItem, Me.ReverseDXFPathsToolStripMenuItem, Me.ReverseDXFSegmentsToolStripMenuItem, Me.SkipMinimumPowerToolStripMenuItem})
        Me.DXFOptionsToolStripMenuItem.Name = "DXFOptionsToolStripMenuItem"
        Me.DXFOptionsToolStripMenuItem.Size = New System.Drawing.Size(215, 26)
        Me.DXFOptionsToolStripMenuItem.Text = "DXF Options"
        '
        'RelocateOriginToolStripMenuItem
        '
        Me.RelocateOriginToolStripMenuItem.CheckOnClick = True
        Me.RelocateOriginToolStripMenuItem.Name = "RelocateOriginToolStripMenuItem"
        Me.RelocateOriginToolStripMenuItem.Size = New System.Drawing.Size(241, 26)
        Me.RelocateOriginToolStripMenuItem.Text = "Relocate Origin"
        '
        'DXFOptimizerToolStripMenuItem
        '
        Me.DXFOptimizerToolStripMenuItem.CheckOnClick = True
        Me.DXFOptimizerToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AllowReverseToolStripMenuItem, Me.ChangeStartPointToolStripMenuItem, Me.UseLayersToolStripMenuItem, Me.DeleteDuplicatesToolStripMenuItem, Me.AdvancedAutoJoinToolStripMenuItem})
        Me.DXFOptimizerToolStripMenuItem.Name = "DXFOptimizerToolStripMenuItem"
        Me.DXFOptimizerToolStripMenuItem.Size = New System.Drawing.Size(241, 26)
        Me.DXFOptimizerToolStripMenuItem.Text = "DXF Optimizer"
        '
        'AllowReverseToolStripMenuItem
        '
        Me.AllowReverseToolStripMenuItem.Checked = True
        Me.AllowReverseToolStripMenuItem.CheckOnClick = True
        Me.AllowReverseToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.AllowReverseToolStripMenuItem.Name = "AllowReverseToolStripMenuItem"
        Me.AllowReverseToolStripMenuItem.Size = New System.Drawing.Size(239, 26)
        Me.AllowReverseToolStripMenuItem.Text = "Allow Reverse"
        '
        'ChangeStartPointToolStripMenuItem
        '
        Me.ChangeStartPointToolStripMenuItem.Checked = True
        Me.ChangeStartPointToolStripMenuItem.CheckOnClick = True
        Me.ChangeStartPointToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChangeStartPointToolStripMenuItem.Name = "ChangeStartPointToolStripMenuItem"
        Me.ChangeStartPointToolStripMenuItem.Size = New System.Drawing.Size(239, 26)
        Me.ChangeStartPointToolStripMenuItem.Text = "Change Start Point"
        '
        'UseLayersToolStripMenuItem
        '
        Me.UseLayersToolStripMenuItem.CheckOnClick = True
        Me.UseLayersToolStripMenuItem.Name = "UseLayersToolStripMenuItem"
        Me.UseLayersToolStripMenuItem.Size = New System.Drawing.Size(239, 26)
        Me.UseLayersToolStripMenuItem.Text = "Use Color for Sequence"
        '
        'DeleteDuplicatesToolStripMenuItem
        '
        Me.DeleteDuplicatesToolStripMenuItem.CheckOnClick = True
        Me.DeleteDuplicatesToolStripMenuItem.Name = "DeleteDuplicatesToolStripMenuItem"
        Me.DeleteDuplicatesToolStripMenuItem.Size = New System.Drawing.Size(239, 26)
        Me.DeleteDuplicatesToolStripMenuItem.Text = "Delete Duplicates"
        Me.DeleteDuplicatesToolStripMenuItem.Visible = False
        '
        'AdvancedAutoJoinToolStripMenuItem
        '
        Me.AdvancedAutoJoinToolStripMenuItem.CheckOnClick = True
        Me.AdvancedAutoJoinToolStripMenuItem.Name = "AdvancedAutoJoinToolStripMenuItem"
        Me.AdvancedAutoJoinToolStripMenuItem.Size = New System.Drawing.Size(239, 26)
        Me.AdvancedAutoJoinToolStripMenuItem.Text = "Advanced Auto-Join"
        '
        'OverrideDXFUnitsToolStripMenuItem
        '
        Me.OverrideDXFUnitsToolStripMenuItem.CheckOnClick = True
        Me.OverrideDXFUnitsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ForceConversionToolStripMenuItem})
        Me.OverrideDXFUnitsToolStripMenuItem.Name = "OverrideDXFUnitsToolStripMenuItem"
        Me.OverrideDXFUnitsToolStripMenuItem.Size = New System.Drawing.Size(241, 26)
        Me.OverrideDXFUnitsToolStripMenuItem.Text = "Override DXF Units*"
        '
        'ForceConversionToolStripMenuItem
        '
        Me.ForceConversionToolStripMenuItem.CheckOnClick = True
        Me.ForceConversionToolStripMenuItem.Name = "ForceConversionToolStripMenuItem"
        Me.ForceConversionToolStripMenuItem.Size = New System.Drawing.Size(197, 26)
        Me.ForceConversionToolStripMenuItem.Text = "Force Conversion"
        '
        'DXFColorsForFeedRateToolStripMenuItem
        '
        Me.DXFColorsForFeedRateToolStripMenuItem.CheckOnClick = True
        Me.DXFColorsForFeedRateToolStripMenuItem.Name = "DXFColorsForFeedRateToolStripMenuItem"
        Me.DXFColorsForFeedRateToolStripMenuItem.Size = New System.Drawing.Size(241, 26)
        Me.DXFColorsForFeedRateToolStripMenuItem.Text = "DXF Color to Feed Rate"
        '
        'UseAbsoluteToolStripMenuItem
        '
        Me.UseAbsoluteToolStripMenuItem.CheckOnClick = True
        Me.UseAbsoluteToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AbsCPA})
        Me.UseAbsoluteToolStripMenuItem.Name = "UseAbsoluteToolStripMenuItem"
        Me.UseAbsoluteToolStripMenuItem.Size = New System.Drawing.Size(241, 26)
        Me.UseAbsoluteToolStripMenuItem.Text = "Absolute DXF Colors"
        '
        'AbsCPA
        '
        Me.AbsCPA.Name = "AbsCPA"
        Me.AbsCPA.Size = New System.Drawing.Size(100, 27)
        Me.AbsCPA.Text = "20"
        '
        'VectorFeedRateToolStripMenuItem
        '
        Me.VectorFeedRateToolStripMenuItem.CheckOnClick = True
        Me.VectorFeedRateToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LaserPowerVFRToolStripMenuItem, Me.SwapXYToolStripMenuItem, Me.VFRPercentage})
        Me.VectorFeedRateToolStripMenuItem.Name = "VectorFeedRateToolStripMenuItem"
        Me.VectorFeedRateToolStripMenuItem.Size = New System.Drawing.Size(241, 26)
        Me.VectorFeedRateToolStripMenuItem.Text = "Vector Adjustment"
        '
        'LaserPowerVFRToolStripMenuItem
        '
        Me.LaserPowerVFRToolStripMenuItem.CheckOnClick = True
        Me.LaserPowerVFRToolStripMenuItem.Name = "LaserPowerVFRToolStripMenuItem"
        Me.LaserPowerVFRToolStripMenuItem.Size = New System.Drawing.Size(166, 26)
        Me.LaserPowerVFRToolStripMenuItem.Text = "Laser Power"
        '
        'SwapXYToolStripMenuItem
        '
        Me.SwapXYToolStripMenuItem.CheckOnClick = True
        Me.SwapXYToolStripMenuItem.Name = "SwapXYToolStripMenuItem"
        Me.SwapXYToolStripMenuItem.Size = New System.Drawing.Size(166, 26)
        Me.SwapXYToolStripMenuItem.Text = "Swap XY"
        '
        'VFRPercentage
        '
        Me.VFRPercentage.Name = "VFRPercentage"
        Me.VFRPercentage.Size = New System.Drawing.Size(100, 27)
        Me.VFRPercentage.Text = "20"
        '
        'IgnoreBulgesToolStripMenuItem
        '
        Me.IgnoreBulgesToolStripMenuItem.CheckOnClick = True
        Me.IgnoreBulgesToolStripMenuItem.Name = "IgnoreBulgesToolStripMenuItem"
        Me.IgnoreBulgesToolStripMenuItem.Size = New System.Drawing.Size(241, 26)
        Me.IgnoreBulgesToolStripMenuItem.Text = "Ignore Bulges*"
        '
        'ReverseDXFPathsToolStripMenuItem
        '
        Me.ReverseDXFPathsToolStripMenuItem.CheckOnClick = True
        Me.ReverseDXFPathsToolStripMenuItem.Name = "ReverseDXFPathsToolStripMenuItem"
        Me.ReverseDXFPathsToolStripMenuItem.Size = New System.Drawing.Size(241, 26)
        Me.ReverseDXFPathsToolStripMenuItem.Text = "Reverse DXF Paths*"
        '
        'ReverseDXFSegmentsToolStripMenuItem
        '
        Me.ReverseDXFSegmentsToolStripMenuItem.Checked = True
        Me.ReverseDXFSegmentsToolStripMenuItem.CheckOnClick = True
        Me.ReverseDXFSegmentsToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ReverseDXFSegmentsToolStripMenuItem.Name = "ReverseDXFSegmentsToolStripMenuItem"
        Me.ReverseDXFSegmentsToolStripMenuItem.Size = New System.Drawing.Size(241, 26)
        Me.ReverseDXFSegmentsToolStripMenuItem.Text = "Reverse DXF Segments*"
        '
        'SkipMinimumPowerToolStripMenuItem
        '
        Me.SkipMinimumPowerToolStripMenuItem.Checked = True
        Me.SkipMinimumPowerToolStripMenuItem.CheckOnClick = True
        Me.SkipMinimumPowerToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.SkipMinimumPowerToolStripMenuItem.Name = "SkipMinimumPowerToolStripMenuItem"
        Me.SkipMinimumPowerToolStripMenuItem.Size = New System.Drawing.Size(241, 26)
        Me.SkipMinimumPowerToolStripMenuItem.Text = "Skip Minimum Power"
        '
        'AdvancedSettingsToolStripMenuItem
        '
        Me.AdvancedSettingsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SilentModeToolStripMenuItem, Me.SkipSketchTemplateToolStripMenuItem, Me.EndProgramM30ToolStripMenuItem, Me.GerberOptionsToolStripMenuItem, Me.PseudoFillOptionsToolStripMenuItem, Me.AntiAliasDisplayToolStripMenuItem, Me.KeepDisplayOnToolStripMenuItem, Me.InsomniaModeToolStripMenuItem, Me.DisableImageAdjustmentsToolStripMenuItem})
        Me.AdvancedSettingsToolStripMenuItem.Name = "AdvancedSettingsToolStripMenuItem"
        Me.AdvancedSettingsToolStripMenuItem.Size = New System.Drawing.Size(215, 26)
        Me.AdvancedSettingsToolStripMenuItem.Text = "Advanced Settings"
        '
        'SilentModeToolStripMenuItem
        '
        Me.SilentModeToolStripMenuItem.CheckOnClick = True
        Me.SilentModeToolStripMenuItem.Name = "SilentModeToolStripMenuItem"
        Me.SilentModeToolStripMenuItem.Size = New System.Drawing.Size(266, 26)
        Me.SilentModeToolStripMenuItem.Text = "Silent Mode"
        '
        'SkipSketchTemplateToolStripMenuItem
        '
        Me.SkipSketchTemplateToolStripMenuItem.CheckOnClick = True
        Me.SkipSketchTemplateToolStripMenuItem.Name = "SkipSketchTemplateToolStripMenuItem"
        Me.SkipSketchTemplateToolStripMenuItem.Size = New System.Drawing.Size(266, 26)
        Me.SkipSketchTemplateToolStripMenuItem.Text = "Skip Sketch Template"
        '
        'EndProgramM30ToolStripMenuItem
        '
        Me.EndProgramM30ToolStripMenuItem.CheckOnClick = True
        Me.EndProgramM30ToolStripMenuItem.Name = "EndProgramM30ToolStripMenuItem"
        Me.EndProgramM30ToolStripMenuItem.Size = New System.Drawing.Size(266, 26)
        Me.EndProgramM30ToolStripMenuItem.Text = "End Program (M30)"
        '
        'GerberOptionsToolStripMenuItem
        '
        Me.GerberOptionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GBRMetricUnitsToolStripMenuItem, Me.IgnoreAperture, Me.SkipBlankApertureToolStripMenuItem, Me.GBRLoadDrill, Me.ToolStripMenuItem3, Me.ToolStripMenuItem4, Me.ToolStripMenuItem5, Me.ToolStripMenuItem6, Me.ToolStripMenuItem7, Me.ToolStripMenuItem8, Me.ToolStripMenuItem9})
        Me.GerberOptionsToolStripMenuItem.Name = "GerberOptionsToolStripMenuItem"
        Me.GerberOptionsToolStripMenuItem.Size = New System.Drawing.Size(266, 26)
        Me.GerberOptionsToolStripMenuItem.Text = "Gerber Options*"
        '
        'GBRMetricUnitsToolStripMenuItem
        '
        Me.GBRMetricUnitsToolStripMenuItem.CheckOnClick = True
        Me.GBRMetricUnitsToolStripMenuItem.Name = "GBRMetricUnitsToolStripMenuItem"
        Me.GBRMetricUnitsToolStripMenuItem.Size = New System.Drawing.Size(215, 26)
        Me.GBRMetricUnitsToolStripMenuItem.Text = "Metric Units (mm)"
        '
        'IgnoreAperture
        '
        Me.IgnoreAperture.CheckOnClick = True
        Me.IgnoreAperture.Name = "IgnoreAperture"
        Me.IgnoreAperture.Size = New System.Drawing.Size(215, 26)
        Me.IgnoreAperture.Text = "Ignore Aperture List"
        '
        'SkipBlankApertureToolStripMenuItem
        '
        Me.SkipBlankApertureToolStripMenuItem.CheckOnClick = True
        Me.SkipBlankApertureToolStripMenuItem.Name = "SkipBlankApertureToolStripMenuItem"
        Me.SkipBlankApertureToolStripMenuItem.Size = New System.Drawing.Size(215, 26)
        Me.SkipBlankApertureToolStripMenuItem.Text = "Skip Blank Aperture"
        '
        'GBRLoadDrill
        '
        Me.GBRLoadDrill.Checked = True
        Me.GBRLoadDrill.CheckOnClick = True
        Me.GBRLoadDrill.CheckState = System.Windows.Forms.CheckState.Checked
        Me.GBRLoadDrill.Name = "GBRLoadDrill"
        Me.GBRLoadDrill.Size = New System.Drawing.Size(215, 26)
        Me.GBRLoadDrill.Text = "Load Drill File"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.CheckOnClick = True
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(215, 26)
        Me.ToolStripMenuItem3.Text = "0"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.CheckOnClick = True
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(215, 26)
        Me.ToolStripMenuItem4.Text = "0.0"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.CheckOnClick = True
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(215, 26)
        Me.ToolStripMenuItem5.Text = "0.00"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Checked = True
        Me.ToolStripMenuItem6.CheckOnClick = True
        Me.ToolStripMenuItem6.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(215, 26)
        Me.ToolStripMenuItem6.Text = "0.000"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.CheckOnClick = True
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(215, 26)
        Me.ToolStripMenuItem7.Text = "0.0000"
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.CheckOnClick = True
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(215, 26)
        Me.ToolStripMenuItem8.Text = "0.00000"
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.CheckOnClick = True
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(215, 26)
        Me.ToolStripMenuItem9.Text = "0.000000"
        '
        'PseudoFillOptionsToolStripMenuItem
        '
        Me.PseudoFillOptionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VerticalLinesToolStripMenuItem, Me.DiagonalLinesToolStripMenuItem, Me.CrossHatchToolStripMenuItem, Me.NarrowSpacingToolStripMenuItem, Me.WideSpacingToolStripMenuItem, Me.CustomSpacingToolStripMenuItem, Me.ExcludeOutlineToolStripMenuItem, Me.FilledcheckToolStripMenuItem})
        Me.PseudoFillOptionsToolStripMenuItem.Name = "PseudoFillOptionsToolStripMenuItem"
        Me.PseudoFillOptionsToolStripMenuItem.Size = New System.Drawing.Size(266, 26)
        Me.PseudoFillOptionsToolStripMenuItem.Text = "Hatch Options"
        '
        'VerticalLinesToolStripMenuItem
        '
        Me.VerticalLinesToolStripMenuItem.CheckOnClick = True
        Me.VerticalLinesToolStripMenuItem.Name = "VerticalLinesToolStripMenuItem"
        Me.VerticalLinesToolStripMenuItem.Size = New System.Drawing.Size(202, 26)
        Me.VerticalLinesToolStripMenuItem.Text = "Vertical Lines"
        '
        'DiagonalLinesToolStripMenuItem
        '
        Me.DiagonalLinesToolStripMenuItem.Name = "DiagonalLinesToolStripMenuItem"
        Me.DiagonalLinesToolStripMenuItem.Size = New System.Drawing.Size(202, 26)
        Me.DiagonalLinesToolStripMenuItem.Text = "Diagonal Lines (/)"
        '
        'CrossHatchToolStripMenuItem
        '
        Me.CrossHatchToolStripMenuItem.CheckOnClick = True
        Me.CrossHatchToolStripMenuItem.Name = "CrossHatchToolStripMenuItem"
        Me.CrossHatchToolStripMenuItem.Size = New System.Drawing.Size(202, 26)
        Me.CrossHatchToolStripMenuItem.Text = "Cross Hatch (X)"
        '
        'NarrowSpacingToolStripMenuItem
        '
        Me.NarrowSpacingToolStripMenuItem.CheckOnClick = True
        Me.NarrowSpacingToolStripMenuItem.Name = "NarrowSpacingToolStripMenuItem"
        Me.NarrowSpacingToolStripMenuItem.Size = New System.Drawing.Size(202, 26)
        Me.NarrowSpacingToolStripMenuItem.Text = "Narrow Spacing"
        '
        'WideSpacingToolStripMenuItem
        '
        Me.WideSpacingToolStripMenuItem.CheckOnClick = True
        Me.WideSpacingToolStripMenuItem.Name = "WideSpacingToolStripMenuItem"
        Me.WideSpacingToolStripMenuItem.Size = New System.Drawing.Size(202, 26)
        Me.WideSpacingToolStripMenuItem.Text = "Wide Spacing"
        '
        'CustomSpacingToolStripMenuItem
        '
        Me.CustomSpacingToolStripMenuItem.CheckOnClick = True
        Me.CustomSpacingToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.hatchcustomspacingvalue})
        Me.CustomSpacingToolStripMenuItem.Name = "CustomSpacingToolStripMenuItem"
        Me.CustomSpacingToolStripMenuItem.Size = New System.Drawing.Size(202, 26)
        Me.CustomSpacingToolStripMenuItem.Text = "Custom Spacing"
        '
        'hatchcustomspacingvalue
        '
        Me.hatchcustomspacingvalue.MaxLength = 10
        Me.hatchcustomspacingvalue.Name = "hatchcustomspacingvalue"
        Me.hatchcustomspacingvalue.ShortcutsEnabled = False
        Me.hatchcustomspacingvalue.Size = New System.Drawing.Size(100, 27)
        Me.hatchcustomspacingvalue.Text = "0.5"
        Me.hatchcustomspacingvalue.ToolTipText = "mm"
        '
        'ExcludeOutlineToolStripMenuItem
        '
        Me.ExcludeOutlineToolStripMenuItem.CheckOnClick = True
        Me.ExcludeOutlineToolStripMenuItem.Name = "ExcludeOutlineToolStripMenuItem"
        Me.ExcludeOutlineToolStripMenuItem.Size = New System.Drawing.Size(202, 26)
        Me.ExcludeOutlineToolStripMenuItem.Text = "Exclude Outline"
        '
        'FilledcheckToolStripMenuItem
        '
        Me.FilledcheckToolStripMenuItem.CheckOnClick = True
        Me.FilledcheckToolStripMenuItem.Enabled = False
        Me.FilledcheckToolStripMenuItem.Name = "FilledcheckToolStripMenuItem"
        Me.FilledcheckToolStripMenuItem.Size = New System.Drawing.Size(202, 26)
        Me.FilledcheckToolStripMenuItem.Text = "Filled (check)"
        Me.FilledcheckToolStripMenuItem.Visible = False
        '
        'AntiAliasDisplayToolStripMenuItem
        '
        Me.AntiAliasDisplayToolStripMenuItem.CheckOnClick = True
        Me.AntiAliasDisplayToolStripMenuItem.Name = "AntiAliasDisplayToolStripMenuItem"
        Me.AntiAliasDisplayToolStripMenuItem.Size = New System.Drawing.Size(266, 26)
        Me.AntiAliasDisplayToolStripMenuItem.Text = "Anti-Alias Display"
        '
        'KeepDisplayOnToolStripMenuItem
        '
        Me.KeepDisplayOnToolStripMenuItem.CheckOnClick = True
        Me.KeepDisplayOnToolStripMenuItem.Name = "KeepDisplayOnToolStripMenuItem"
        Me.KeepDisplayOnToolStripMenuItem.Size = New System.Drawing.Size(266, 26)
        Me.KeepDisplayOnToolStripMenuItem.Text = "Keep Display On"
        '
        'InsomniaModeToolStripMenuItem
        '
        Me.InsomniaModeToolStripMenuItem.Checked = True
        Me.InsomniaModeToolStripMenuItem.CheckOnClick = True
        Me.InsomniaModeToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.InsomniaModeToolStripMenuItem.Name = "InsomniaModeToolStripMenuItem"
        Me.InsomniaModeToolStripMenuItem.Size = New System.Drawing.Size(266, 26)
        Me.InsomniaModeToolStripMenuItem.Text = "Insomnia Mode"
        '
        'DisableImageAdjustmentsToolStripMenuItem
        '
        Me.DisableImageAdjustmentsToolStripMenuItem.CheckOnClick = True
        Me.DisableImageAdjustmentsToolStripMenuItem.Name = "DisableImageAdjustmentsToolStripMenuItem"
        Me.DisableImageAdjustmentsToolStripMenuItem.Size = New System.Drawing.Size(266, 26)
        Me.DisableImageAdjustmentsToolStripMenuItem.Text = "Disable Image Adjustments"
        '
        'ProfilesToolStripMenuItem
        '
        Me.ProfilesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Default1ToolStripMenuItem, Me.Default2ToolStripMenuItem, Me.Default3ToolStripMenuItem, Me.Default4ToolStripMenuItem, Me.Default5ToolStripMenuItem, Me.Default6ToolStripMenuItem})
        Me.ProfilesToolStripMenuItem.Name = "ProfilesToolStripMenuItem"
        Me.ProfilesToolStripMenuItem.Size = New System.Drawing.Size(70, 24)
        Me.ProfilesToolStripMenuItem.Text = "&Profiles"
        '
        'Default1ToolStripMenuItem
        '
        Me.Default1ToolStripMenuItem.Name = "Default1ToolStripMenuItem"
        Me.Default1ToolStripMenuItem.Size = New System.Drawing.Size(145, 26)
        Me.Default1ToolStripMenuItem.Text = "Default 1"
        '
        'Default2ToolStripMenuItem
        '
        Me.Default2ToolStripMenuItem.Name = "Default2ToolStripMenuItem"
        Me.Default2ToolStripMenuItem.Size = New System.Drawing.Size(145, 26)
        Me.Default2ToolStripMenuItem.Text = "Default 2"
        '
        'Default3ToolStripMenuItem
        '
        Me.Default3ToolStripMenuItem.Name = "Default3ToolStripMenuItem"
        Me.Default3ToolStripMenuItem.Size = New System.Drawing.Size(145, 26)
        Me.Default3ToolStripMenuItem.Text = "Default 3"
        '
        'Default4ToolStripMenuItem
        '
        Me.Default4ToolStripMenuItem.Name = "Default4ToolStripMenuItem"
        Me.Default4ToolStripMenuItem.Size = New System.Drawing.Size(145, 26)
        Me.Default4ToolStripMenuItem.Text = "Default 4"
        '
        'Default5ToolStripMenuItem
        '
        Me.Default5ToolStripMenuItem.Name = "Default5ToolStripMenuItem"
        Me.Default5ToolStripMenuItem.Size = New System.Drawing.Size(145, 26)
        Me.Default5ToolStripMenuItem.Text = "Default 5"
        '
        'Default6ToolStripMenuItem
        '
        Me.Default6ToolStripMenuItem.Name = "Default6ToolStripMenuItem"
        Me.Default6ToolStripMenuItem.Size = New System.Drawing.Size(145, 26)
        Me.Default6ToolStripMenuItem.Text = "Default 6"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutToolStripMenuItem, Me.ManualToolStripMenuItem, Me.YouTubeChannelToolStripMenuItem, Me.SamplesToolStripMenuItem, Me.ChangeLanguageToolStripMenuItem, Me.ResetDefaultsToolStripMenuItem, Me.SecurityDongleToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(53, 24)
        Me.HelpToolStripMenuItem.Text = "&Help"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(203, 26)
        Me.AboutToolStripMenuItem.Text = "About"
        '
        'ManualToolStripMenuItem
        '
        Me.ManualToolStripMenuItem.Name = "ManualToolStripMenuItem"
        Me.ManualToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F1), System.Windows.Forms.Keys)
        Me.ManualToolStripMenuItem.Size = New System.Drawing.Size(203, 26)
        Me.ManualToolStripMenuItem.Text = "Manual"
        '
        'YouTubeChannelToolStripMenuItem
        '
        Me.YouTubeChannelToolStripMenuItem.Name = "YouTubeChannelToolStripMenuItem"
        Me.YouTubeChannelToolStripMenuItem.Size = New System.Drawing.Size(203, 26)
        Me.YouTubeChannelToolStripMenuItem.Text = "YouTube Channel"
        '
        'SamplesToolStripMenuItem
        '
        Me.SamplesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GreyscaleImageToolStripMenuItem, Me.MmSquareToolStripMenuItem, Me.MmSquareToolStripMenuItem1, Me.MmDiameterCircleToolStripMenuItem, Me.PowerLineToolStripMenuItem, Me.SerpentinePatternToolStripMenuItem})
        Me.SamplesToolStripMenuItem.Name = "SamplesToolStripMenuItem"
        Me.SamplesToolStripMenuItem.Size = New System.Drawing.Size(203, 26)
        Me.SamplesToolStripMenuItem.Text = "Samples"
        '
        'GreyscaleImageToolStripMenuItem
        '
        Me.GreyscaleImageToolStripMenuItem.Name = "GreyscaleImageToolStripMenuItem"
        Me.GreyscaleImageToolStripMenuItem.Size = New System.Drawing.Size(206, 26)
        Me.GreyscaleImageToolStripMenuItem.Text = "Greyscale Image"
        '
        'MmSquareToolStripMenuItem
        '
        Me.MmSquareToolStripMenuItem.Name = "MmSquareToolStripMenuItem"
        Me.MmSquareToolStripMenuItem.Size = New System.Drawing.Size(206, 26)
        Me.MmSquareToolStripMenuItem.Text = "10mm Square"
        '
        'MmSquareToolStripMenuItem1
        '
        Me.MmSquareToolStripMenuItem1.Name = "MmSquareToolStripMenuItem1"
        Me.MmSquareToolStripMenuItem1.Size = New System.Drawing.Size(206, 26)
        Me.MmSquareToolStripMenuItem1.Text = "50mm Square"
        '
        'MmDiameterCircleToolStripMenuItem
        '
        Me.MmDiameterCircleToolStripMenuItem.Name = "MmDiameterCircleToolStripMenuItem"
        Me.MmDiameterCircleToolStripMenuItem.Size = New System.Drawing.Size(206, 26)
        Me.MmDiameterCircleToolStripMenuItem.Text = "D50mm Circle"
        '
        'PowerLineToolStripMenuItem
        '
        Me.PowerLineToolStripMenuItem.Name = "PowerLineToolStripMenuItem"
        Me.PowerLineToolStripMenuItem.Size = New System.Drawing.Size(206, 26)
        Me.PowerLineToolStripMenuItem.Text = "Power Line"
        '
        'SerpentinePatternToolStripMenuItem
        '
        Me.SerpentinePatternToolStripMenuItem.Name = "SerpentinePatternToolStripMenuItem"
        Me.SerpentinePatternToolStripMenuItem.Size = New System.Drawing.Size(206, 26)
        Me.SerpentinePatternToolStripMenuItem.Text = "Serpentine Pattern"
        '
        'ChangeLanguageToolStripMenuItem
        '
        Me.ChangeLanguageToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AutomaticToolStripMenuItem, Me.EnglishToolStripMenuItem, Me.GermanToolStripMenuItem, Me.ItalianToolStripMenuItem, Me.SpanishToolStripMenuItem, Me.FrenchToolStripMenuItem, Me.PortugueseToolStripMenuItem, Me.NorwegianToolStripMenuItem, Me.DutchToolStripMenuItem, Me.SwedishToolStripMenuItem, Me.PolishToolStripMenuItem})
        Me.ChangeLanguageToolStripMenuItem.Name = "ChangeLanguageToolStripMenuItem"
        Me.ChangeLanguageToolStripMenuItem.Size = New System.Drawing.Size(203, 26)
        Me.ChangeLanguageToolStripMenuItem.Text = "Change Language"
        '
        'AutomaticToolStripMenuItem
        '
        Me.AutomaticToolStripMenuItem.Checked = True
        Me.AutomaticToolStripMenuItem.CheckOnClick = True
        Me.AutomaticToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.AutomaticToolStripMenuItem.Name = "AutomaticToolStripMenuItem"
        Me.AutomaticToolStripMenuItem.Size = New System.Drawing.Size(157, 26)
        Me.AutomaticToolStripMenuItem.Text = "Automatic"
        '
        'EnglishToolStripMenuItem
        '
        Me.EnglishToolStripMenuItem.Name = "EnglishToolStripMenuItem"
        Me.EnglishToolStripMenuItem.Size = New System.Drawing.Size(157, 26)
        Me.EnglishToolStripMenuItem.Text = "English"
        '
        'GermanToolStripMenuItem
        '
        Me.GermanToolStripMenuItem.Name = "GermanToolStripMenuItem"
        Me.GermanToolStripMenuItem.Size = New System.Drawing.Size(157, 26)
        Me.GermanToolStripMenuItem.Text = "Deutsch"
        '
        'ItalianToolStripMenuItem
        '
        Me.ItalianToolStripMenuItem.Name = "ItalianToolStripMenuItem"
        Me.ItalianToolStripMenuItem.Size = New System.Drawing.Size(157, 26)
        Me.ItalianToolStripMenuItem.Text = "Italiano"
        '
        'SpanishToolStripMenuItem
        '
        Me.SpanishToolStripMenuItem.Name = "SpanishToolStripMenuItem"
        Me.SpanishToolStripMenuItem.Size = New System.Drawing.Size(157, 26)
        Me.SpanishToolStripMenuItem.Text = "Español"
        '
        'FrenchToolStripMenuItem
        '
        Me.FrenchToolStripMenuItem.Name = "FrenchToolStripMenuItem"
        Me.FrenchToolStripMenuItem.Size = New System.Drawing.Size(157, 26)
        Me.FrenchToolStripMenuItem.Text = "Français"
        '
        'PortugueseToolStripMenuItem
        '
        Me.PortugueseToolStripMenuItem.Name = "PortugueseToolStripMenuItem"
        Me.PortugueseToolStripMenuItem.Size = New System.Drawing.Size(157, 26)
        Me.PortugueseToolStripMenuItem.Text = "Português"
        '
        'NorwegianToolStripMenuItem
        '
        Me.NorwegianToolStripMenuItem.Name = "NorwegianToolStripMenuItem"
        Me.NorwegianToolStripMenuItem.Size = New System.Drawing.Size(157, 26)
        Me.NorwegianToolStripMenuItem.Text = "Norwegian"
        '
        'DutchToolStripMenuItem
        '
        Me.DutchToolStripMenuItem.Name = "DutchToolStripMenuItem"
        Me.DutchToolStripMenuItem.Size = New System.Drawing.Size(157, 26)
        Me.DutchToolStripMenuItem.Text = "Dutch"
        '
        'SwedishToolStripMenuItem
        '
        Me.SwedishToolStripMenuItem.Name = "SwedishToolStripMenuItem"
        Me.SwedishToolStripMenuItem.Size = New System.Drawing.Size(157, 26)
        Me.SwedishToolStripMenuItem.Text = "Swedish"
        '
        'PolishToolStripMenuItem
        '
        Me.PolishToolStripMenuItem.Name = "PolishToolStripMenuItem"
        Me.PolishToolStripMenuItem.Size = New System.Drawing.Size(157, 26)
        Me.PolishToolStripMenuItem.Text = "Polish"
        '
        'ResetDefaultsToolStripMenuItem
        '
        Me.ResetDefaultsToolStripMenuItem.Name = "ResetDefaultsToolStripMenuItem"
        Me.ResetDefaultsToolStripMenuItem.Size = New System.Drawing.Size(203, 26)
        Me.ResetDefaultsToolStripMenuItem.Text = "Restore Defaults"
        '
        'SecurityDongleToolStripMenuItem
        '
        Me.SecurityDongleToolStripMenuItem.CheckOnClick = True
        Me.SecurityDongleToolStripMenuItem.Name = "SecurityDongleToolStripMenuItem"
        Me.SecurityDongleToolStripMenuItem.Size = New System.Drawing.Size(203, 26)
        Me.SecurityDongleToolStripMenuItem.Text = "Security Dongle"
        '
        'RegisterToolStripMenuItem
        '
        Me.RegisterToolStripMenuItem.BackColor = System.Drawing.Color.Orange
        Me.RegisterToolStripMenuItem.Name = "RegisterToolStripMenuItem"
        Me.RegisterToolStripMenuItem.Size = New System.Drawing.Size(75, 24)
        Me.RegisterToolStripMenuItem.Text = "Register"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'ImageLabel
        '
        Me.ImageLabel.AutoSize = True
        Me.ImageLabel.BackColor = System.Drawing.Color.Transparent
        Me.ImageLabel.Location = New System.Drawing.Point(3, 3)
        Me.ImageLabel.Name = "ImageLabel"
        Me.ImageLabel.Size = New System.Drawing.Size(0, 20)
        Me.ImageLabel.TabIndex = 4
        Me.ImageLabel.Visible = False
        '
        'OutputLabel
        '
        Me.OutputLabel.AutoSize = True
        Me.OutputLabel.BackColor = System.Drawing.Color.Transparent
        Me.OutputLabel.Location = New System.Drawing.Point(3, 25)
        Me.OutputLabel.Name = "OutputLabel"
        Me.OutputLabel.Size = New System.Drawing.Size(0, 20)
        Me.OutputLabel.TabIndex = 5
        Me.OutputLabel.Visible = False
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.OLabel)
        Me.Panel1.Controls.Add(Me.PLabel)
        Me.Panel1.Controls.Add(Me.FLabel)
        Me.Panel1.Controls.Add(Me.ImageLabel)
        Me.Panel1.Controls.Add(Me.OutputLabel)
        Me.Panel1.Controls.Add(Me.PBOriginal)
        Me.Panel1.Location = New System.Drawing.Point(3, 75)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(849, 453)
        Me.Panel1.TabIndex = 6
        '
        'OLabel
        '
        Me.OLabel.BackColor = System.Drawing.Color.Transparent
        Me.OLabel.Font = New System.Drawing.Font("Segoe UI", 7.0!)
        Me.OLabel.Location = New System.Drawing.Point(702, 3)
        Me.OLabel.Name = "OLabel"
        Me.OLabel.Size = New System.Drawing.Size(40, 20)
        Me.OLabel.TabIndex = 8
        Me.OLabel.Text = "0.05"
        Me.OLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.OLabel.Visible = False
        '
        'PLabel
        '
        Me.PLabel.BackColor = System.Drawing.Color.Transparent
        Me.PLabel.Font = New System.Drawing.Font("Segoe UI", 7.0!)
        Me.PLabel.Location = New System.Drawing.Point(658, 3)
        Me.PLabel.Name = "PLabel"
        Me.PLabel.Size = New System.Drawing.Size(40, 42)
        Me.PLabel.TabIndex = 7
        Me.PLabel.Text = "0" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "255"
        Me.PLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.PLabel.Visible = False
        '
        'FLabel
        '
        Me.FLabel.BackColor = System.Drawing.Color.Transparent
        Me.FLabel.Font = New System.Drawing.Font("Segoe UI", 7.0!)
        Me.FLabel.Location = New System.Drawing.Point(613, 3)
        Me.FLabel.Name = "FLabel"
        Me.FLabel.Size = New System.Drawing.Size(40, 42)
        Me.FLabel.TabIndex = 6
        Me.FLabel.Text = "2000" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "1000"
        Me.FLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.FLabel.Visible = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(40, 40)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton1, Me.ToolStripButton2, Me.ToolStripButton15, Me.ToolStripButton16, Me.TraceImageToolStripMenuItem, Me.ToolStripSeparator7, Me.ToolStripDropDownButton1, Me.ToolStripButton9, Me.ToolStripButton10, Me.ToolStripSeparator9, Me.ToolStripButton3, Me.ToolStripButton4, Me.ToolStripButton5, Me.ToolStripSeparator10, Me.ToolStripButton6, Me.ToolStripButton7, Me.ToolStripSeparator8, Me.ToolStripButton11, Me.ToolStripButton8, Me.ToolStripButton13, Me.ToolStripButton12, Me.ToolStripButton14})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 28)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(852, 47)
        Me.ToolStrip1.TabIndex = 7
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(44, 44)
        Me.ToolStripButton1.Text = "Open Image"
        Me.ToolStripButton1.ToolTipText = "Open Image (Import Vector)"
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(44, 44)
        Me.ToolStripButton2.Text = "Save G-Code..."
        '
        'ToolStripButton15
        '
        Me.ToolStripButton15.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton15.Image = CType(resources.GetObject("ToolStripButton15.Image"), System.Drawing.Image)
        Me.ToolStripButton15.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton15.Name = "ToolStripButton15"
        Me.ToolStripButton15.Size = New System.Drawing.Size(44, 44)
        Me.ToolStripButton15.Text = "ToolStripButton15"
        Me.ToolStripButton15.ToolTipText = "Control Laser..."
        '
        'ToolStripButton16
        '
        Me.ToolStripButton16.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton16.Image = CType(resources.GetObject("ToolStripButton16.Image"), System.Drawing.Image)
        Me.ToolStripButton16.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton16.Name = "ToolStripButton16"
        Me.ToolStripButton16.Size = New System.Drawing.Size(44, 44)
        Me.ToolStripButton16.Text = "Sketch"
        Me.ToolStripButton16.ToolTipText = "Sketch (Load Sketch)"
        '
        'TraceImageToolStripMenuItem
        '
        Me.TraceImageToolStripMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TraceImageToolStripMenuItem.Image = CType(resources.GetObject("TraceImageToolStripMenuItem.Image"), System.Drawing.Image)
        Me.TraceImageToolStripMenuItem.Name = "TraceImageToolStripMenuItem"
        Me.TraceImageToolStripMenuItem.Size = New System.Drawing.Size(44, 44)
        Me.TraceImageToolStripMenuItem.Text = "Trace Image..."
        Me.TraceImageToolStripMenuItem.ToolTipText = "Trace Image... (Auto-Trace)"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 47)
        '
        'ToolStripDropDownButton1
        '
        Me.ToolStripDropDownButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripDropDownButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AdjustImageToolStripMenuItem, Me.RotateCWToolStripMenuItem1, Me.RotateCCWToolStripMenuItem1, Me.FlipHToolStripMenuItem1, Me.FlipVToolStripMenuItem, Me.InvertToolStripMenuItem1})
        Me.ToolStripDropDownButton1.Image = CType(resources.GetObject("ToolStripDropDownButton1.Image"), System.Drawing.Image)
        Me.ToolStripDropDownButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton1.Name = "ToolStripDropDownButton1"
        Me.ToolStripDropDownButton1.Size = New System.Drawing.Size(54, 44)
        Me.ToolStripDropDownButton1.Text = "Edit Image..."
        '
        'AdjustImageToolStripMenuItem
        '
        Me.AdjustImageToolStripMenuItem.Image = CType(resources.GetObject("AdjustImageToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AdjustImageToolStripMenuItem.Name = "AdjustImageToolStripMenuItem"
        Me.AdjustImageToolStripMenuItem.Size = New System.Drawing.Size(201, 46)
        Me.AdjustImageToolStripMenuItem.Text = "Adjust Image..."
        '
        'RotateCWToolStripMenuItem1
        '
        Me.RotateCWToolStripMenuItem1.Image = CType(resources.GetObject("RotateCWToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.RotateCWToolStripMenuItem1.Name = "RotateCWToolStripMenuItem1"
        Me.RotateCWToolStripMenuItem1.Size = New System.Drawing.Size(201, 46)
        Me.RotateCWToolStripMenuItem1.Text = "Rotate CW"
        '
        'RotateCCWToolStripMenuItem1
        '
        Me.RotateCCWToolStripMenuItem1.Image = CType(resources.GetObject("RotateCCWToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.RotateCCWToolStripMenuItem1.Name = "RotateCCWToolStripMenuItem1"
        Me.RotateCCWToolStripMenuItem1.Size = New System.Drawing.Size(201, 46)
        Me.RotateCCWToolStripMenuItem1.Text = "Rotate CCW"
        '
        'FlipHToolStripMenuItem1
        '
        Me.FlipHToolStripMenuItem1.Image = CType(resources.GetObject("FlipHToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.FlipHToolStripMenuItem1.Name = "FlipHToolStripMenuItem1"
        Me.FlipHToolStripMenuItem1.Size = New System.Drawing.Size(201, 46)
        Me.FlipHToolStripMenuItem1.Text = "Flip H"
        '
        'FlipVToolStripMenuItem
        '
        Me.FlipVToolStripMenuItem.Image = CType(resources.GetObject("FlipVToolStripMenuItem.Image"), System.Drawing.Image)
        Me.FlipVToolStripMenuItem.Name = "FlipVToolStripMenuItem"
        Me.FlipVToolStripMenuItem.Size = New System.Drawing.Size(201, 46)
        Me.FlipVToolStripMenuItem.Text = "Flip V"
        '
        'InvertToolStripMenuItem1
        '
        Me.InvertToolStripMenuItem1.Image = CType(resources.GetObject("InvertToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.InvertToolStripMenuItem1.Name = "InvertToolStripMenuItem1"
        Me.InvertToolStripMenuItem1.Size = New System.Drawing.Size(201, 46)
        Me.InvertToolStripMenuItem1.Text = "Invert"
        '
        'ToolStripButton9
        '
        Me.ToolStripButton9.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton9.Image = CType(resources.GetObject("ToolStripButton9.Image"), System.Drawing.Image)
        Me.ToolStripButton9.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton9.Name = "ToolStripButton9"
        Me.ToolStripButton9.Size = New System.Drawing.Size(44, 44)
        Me.ToolStripButton9.Text = "AutoZoom"
        '
        'ToolStripButton10
        '
        Me.ToolStripButton10.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton10.Image = CType(resources.GetObject("ToolStripButton10.Image"), System.Drawing.Image)
        Me.ToolStripButton10.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton10.Name = "ToolStripButton10"
        Me.ToolStripButton10.Size = New System.Drawing.Size(44, 44)
        Me.ToolStripButton10.Text = "Overlay"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(6, 47)
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.Checked = True
        Me.ToolStripButton3.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ToolStripButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton3.Image = CType(resources.GetObject("ToolStripButton3.Image"), System.Drawing.Image)
        Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Size = New System.Drawing.Size(44, 44)
        Me.ToolStripButton3.Text = "Black/White"
        '
        'ToolStripButton4
        '
        Me.ToolStripButton4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton4.Image = CType(resources.GetObject("ToolStripButton4.Image"), System.Drawing.Image)
        Me.ToolStripButton4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton4.Name = "ToolStripButton4"
        Me.ToolStripButton4.Size = New System.Drawing.Size(44, 44)
        Me.ToolStripButton4.Text = "Dithered"
        '
        'ToolStripButton5
        '
        Me.ToolStripButton5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton5.Image = CType(resources.GetObject("ToolStripButton5.Image"), System.Drawing.Image)
        Me.ToolStripButton5.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton5.Name = "ToolStripButton5"
        Me.ToolStripButton5.Size = New System.Drawing.Size(44, 44)
        Me.ToolStripButton5.Text = "Greyscale"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(6, 47)
        '
        'ToolStripButton6
        '
        Me.ToolStripButton6.Checked = True
        Me.ToolStripButton6.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ToolStripButton6.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton6.Image = CType(resources.GetObject("ToolStripButton6.Image"), System.Drawing.Image)
        Me.ToolStripButton6.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton6.Name = "ToolStripButton6"
        Me.ToolStripButton6.Size = New System.Drawing.Size(44, 44)
        Me.ToolStripButton6.Text = "Horizontal Engraving"
        '
        'ToolStripButton7
        '
        Me.ToolStripButton7.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton7.Image = CType(resources.GetObject("ToolStripButton7.Image"), System.Drawing.Image)
        Me.ToolStripButton7.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton7.Name = "ToolStripButton7"
        Me.ToolStripButton7.Size = New System.Drawing.Size(44, 44)
        Me.ToolStripButton7.Text = "Diagonal Engraving"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 47)
        '
        'ToolStripButton11
        '
        Me.ToolStripButton11.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton11.Image = CType(resources.GetObject("ToolStripButton11.Image"), System.Drawing.Image)
        Me.ToolStripButton11.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton11.Name = "ToolStripButton11"
        Me.ToolStripButton11.Size = New System.Drawing.Size(44, 44)
        Me.ToolStripButton11.Text = "Feed Rate..."
        Me.ToolStripButton11.ToolTipText = "Feed Rate... (Rapid Feed Rate)"
        '
        'ToolStripButton8
        '
        Me.ToolStripButton8.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton8.Image = CType(resources.GetObject("ToolStripButton8.Image"), System.Drawing.Image)
        Me.ToolStripButton8.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton8.Name = "ToolStripButton8"
        Me.ToolStripButton8.Size = New System.Drawing.Size(44, 44)
        Me.ToolStripButton8.Text = "Laser Power..."
        '
        'ToolStripButton13
        '
        Me.ToolStripButton13.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton13.Image = CType(resources.GetObject("ToolStripButton13.Image"), System.Drawing.Image)
        Me.ToolStripButton13.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton13.Name = "ToolStripButton13"
        Me.ToolStripButton13.Size = New System.Drawing.Size(44, 44)
        Me.ToolStripButton13.Text = "Resolution..."
        '
        'ToolStripButton12
        '
        Me.ToolStripButton12.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton12.Image = CType(resources.GetObject("ToolStripButton12.Image"), System.Drawing.Image)
        Me.ToolStripButton12.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton12.Name = "ToolStripButton12"
        Me.ToolStripButton12.Size = New System.Drawing.Size(44, 44)
        Me.ToolStripButton12.Text = "Output Size..."
        '
        'ToolStripButton14
        '
        Me.ToolStripButton14.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton14.Image = CType(resources.GetObject("ToolStripButton14.Image"), System.Drawing.Image)
        Me.ToolStripButton14.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton14.Name = "ToolStripButton14"
        Me.ToolStripButton14.Size = New System.Drawing.Size(44, 44)
        Me.ToolStripButton14.Text = "Threshold..."
        Me.ToolStripButton14.Visible = False
        '
        'TimeOut
        '
        Me.TimeOut.Interval = 900000
        '
        'ToolStrip2
        '
        Me.ToolStrip2.ImageScalingSize = New System.Drawing.Size(40, 40)
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenSketch, Me.SaveSketch, Me.ToolStripSeparator16, Me.ToolStripButton17, Me.ToolStripButton18, Me.ToolStripButton19, Me.ToolStripButton20, Me.ToolStripButton21, Me.ToolStripButton22, Me.ToolStripButton29, Me.ToolStripSeparator12, Me.ToolStripButton23, Me.ToolStripButton30, Me.ToolStripDropDownButton2, Me.ToolStripButton27, Me.ToolStripSeparator14, Me.FontCB, Me.FontSize, Me.FontStyle, Me.ToolStripButton25})
        Me.ToolStrip2.Location = New System.Drawing.Point(0, 75)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Size = New System.Drawing.Size(852, 47)
        Me.ToolStrip2.TabIndex = 8
        Me.ToolStrip2.Text = "ToolStrip2"
        Me.ToolStrip2.Visible = False
        '
        'OpenSketch
        '
        Me.OpenSketch.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.OpenSketch.Image = CType(resources.GetObject("OpenSketch.Image"), System.Drawing.Image)
        Me.OpenSketch.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.OpenSketch.Name = "OpenSketch"
        Me.OpenSketch.Size = New System.Drawing.Size(44, 44)
        Me.OpenSketch.Text = "Open Sketch..."
        '
        'SaveSketch
        '
        Me.SaveSketch.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SaveSketch.Image = CType(resources.GetObject("SaveSketch.Image"), System.Drawing.Image)
        Me.SaveSketch.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SaveSketch.Name = "SaveSketch"
        Me.SaveSketch.Size = New System.Drawing.Size(44, 44)
        Me.SaveSketch.Text = "Save Sketch..."
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(6, 47)
        '
        'ToolStripButton17
        '
        Me.ToolStripButton17.Checked = True
        Me.ToolStripButton17.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ToolStripButton17.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton17.Image = CType(resources.GetObject("ToolStripButton17.Image"), System.Drawing.Image)
        Me.ToolStripButton17.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton17.Name = "ToolStripButton17"
        Me.ToolStripButton17.Size = New System.Drawing.Size(44, 44)
        Me.ToolStripButton17.Text = "Select"
        '
        'ToolStripButton18
        '
        Me.ToolStripButton18.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton18.Image = CType(resources.GetObject("ToolStripButton18.Image"), System.Drawing.Image)
        Me.ToolStripButton18.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton18.Name = "ToolStripButton18"
        Me.ToolStripButton18.Size = New System.Drawing.Size(44, 44)
        Me.ToolStripButton18.Text = "Text"
        '
        'ToolStripButton19
        '
        Me.ToolStripButton19.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton19.Image = CType(resources.GetObject("ToolStripButton19.Image"), System.Drawing.Image)
        Me.ToolStripButton19.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton19.Name = "ToolStripButton19"
        Me.ToolStripButton19.Size = New System.Drawing.Size(44, 44)
        Me.ToolStripButton19.Text = "Line"
        '
        'ToolStripButton20
        '
        Me.ToolStripButton20.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton20.Image = CType(resources.GetObject("ToolStripButton20.Image"), System.Drawing.Image)
        Me.ToolStripButton20.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton20.Name = "ToolStripButton20"
        Me.ToolStripButton20.Size = New System.Drawing.Size(44, 44)
        Me.ToolStripButton20.Text = "Multi Lines"
        '
        'ToolStripButton21
        '
        Me.ToolStripButton21.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton21.Image = CType(resources.GetObject("ToolStripButton21.Image"), System.Drawing.Image)
        Me.ToolStripButton21.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton21.Name = "ToolStripButton21"
        Me.ToolStripButton21.Size = New System.Drawing.Size(44, 44)
        Me.ToolStripButton21.Text = "Rectangle"
        '
        'ToolStripButton22
        '
        Me.ToolStripButton22.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton22.Image = CType(resources.GetObject("ToolStripButton22.Image"), System.Drawing.Image)
        Me.ToolStripButton22.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton22.Name = "ToolStripButton22"
        Me.ToolStripButton22.Size = New System.Drawing.Size(44, 44)
        Me.ToolStripButton22.Text = "Ellipse"
        '
        'ToolStripButton29
        '
        Me.ToolStripButton29.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton29.Image = CType(resources.GetObject("ToolStripButton29.Image"), System.Drawing.Image)
        Me.ToolStripButton29.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton29.Name = "ToolStripButton29"
        Me.ToolStripButton29.Size = New System.Drawing.Size(44, 44)
        Me.ToolStripButton29.Text = "Arc Text"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(6, 47)
        '
        'ToolStripButton23
        '
        Me.ToolStripButton23.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton23.Image = CType(resources.GetObject("ToolStripButton23.Image"), System.Drawing.Image)
        Me.ToolStripButton23.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton23.Name = "ToolStripButton23"
        Me.ToolStripButton23.Size = New System.Drawing.Size(44, 44)
        Me.ToolStripButton23.Text = "AutoZoom"
        '
        'ToolStripButton30
        '
        Me.ToolStripButton30.CheckOnClick = True
        Me.ToolStripButton30.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton30.Image = CType(resources.GetObject("ToolStripButton30.Image"), System.Drawing.Image)
        Me.ToolStripButton30.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton30.Name = "ToolStripButton30"
        Me.ToolStripButton30.Size = New System.Drawing.Size(44, 44)
        Me.ToolStripButton30.Text = "ToolStripButton30"
        Me.ToolStripButton30.ToolTipText = "Grid"
        '
        'ToolStripDropDownButton2
        '
        Me.ToolStripDropDownButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripDropDownButton2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton28, Me.ToolStripButton24, Me.ToolStripButton31, Me.ToolStripButton26, Me.ToolStripButton32, Me.ToolStripButton33})
        Me.ToolStripDropDownButton2.Image = CType(resources.GetObject("ToolStripDropDownButton2.Image"), System.Drawing.Image)
        Me.ToolStripDropDownButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton2.Name = "ToolStripDropDownButton2"
        Me.ToolStripDropDownButton2.Size = New System.Drawing.Size(54, 44)
        Me.ToolStripDropDownButton2.Text = "Settings"
        '
        'ToolStripButton28
        '
        Me.ToolStripButton28.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton28.Image = CType(resources.GetObject("ToolStripButton28.Image"), System.Drawing.Image)
        Me.ToolStripButton28.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton28.Name = "ToolStripButton28"
        Me.ToolStripButton28.Size = New System.Drawing.Size(44, 44)
        Me.ToolStripButton28.Text = "Lock Axis/Aspect"
        '
        'ToolStripButton24
        '
        Me.ToolStripButton24.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton24.Image = CType(resources.GetObject("ToolStripButton24.Image"), System.Drawing.Image)
        Me.ToolStripButton24.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton24.Name = "ToolStripButton24"
        Me.ToolStripButton24.Size = New System.Drawing.Size(44, 44)
        Me.ToolStripButton24.Text = "Overlay"
        '
        'ToolStripButton31
        '
        Me.ToolStripButton31.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton31.Image = CType(resources.GetObject("ToolStripButton31.Image"), System.Drawing.Image)
        Me.ToolStripButton31.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton31.Name = "ToolStripButton31"
        Me.ToolStripButton31.Size = New System.Drawing.Size(44, 44)
        Me.ToolStripButton31.Text = "Canvas Size"
        '
        'ToolStripButton26
        '
        Me.ToolStripButton26.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton26.Image = CType(resources.GetObject("ToolStripButton26.Image"), System.Drawing.Image)
        Me.ToolStripButton26.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton26.Name = "ToolStripButton26"
        Me.ToolStripButton26.Size = New System.Drawing.Size(44, 44)
        Me.ToolStripButton26.Text = "Resolution"
        '
        'ToolStripButton32
        '
        Me.ToolStripButton32.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton32.Image = CType(resources.GetObject("ToolStripButton32.Image"), System.Drawing.Image)
        Me.ToolStripButton32.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton32.Name = "ToolStripButton32"
        Me.ToolStripButton32.Size = New System.Drawing.Size(44, 44)
        Me.ToolStripButton32.Text = "Resize Sketch"
        '
        'ToolStripButton33
        '
        Me.ToolStripButton33.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton33.Image = CType(resources.GetObject("ToolStripButton33.Image"), System.Drawing.Image)
        Me.ToolStripButton33.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton33.Name = "ToolStripButton33"
        Me.ToolStripButton33.Size = New System.Drawing.Size(44, 44)
        Me.ToolStripButton33.Text = "CombinePaths"
        Me.ToolStripButton33.ToolTipText = "Combine Paths"
        '
        'ToolStripButton27
        '
        Me.ToolStripButton27.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton27.Image = CType(resources.GetObject("ToolStripButton27.Image"), System.Drawing.Image)
        Me.ToolStripButton27.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton27.Name = "ToolStripButton27"
        Me.ToolStripButton27.Size = New System.Drawing.Size(44, 44)
        Me.ToolStripButton27.Text = "Clear Sketch"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(6, 47)
        '
        'FontCB
        '
        Me.FontCB.AutoSize = False
        Me.FontCB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FontCB.DropDownWidth = 200
        Me.FontCB.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FontCB.Name = "FontCB"
        Me.FontCB.Size = New System.Drawing.Size(90, 24)
        Me.FontCB.Visible = False
        '
        'FontSize
        '
        Me.FontSize.AutoSize = False
        Me.FontSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FontSize.DropDownWidth = 50
        Me.FontSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FontSize.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31", "32", "33", "34", "35", "36", "37", "38", "39", "40", "41", "42", "43", "44", "45", "46", "47", "48", "49", "50", "51", "52", "53", "54", "55", "56", "57", "58", "59", "60", "65", "70", "75", "80", "85", "90", "95", "100", "110", "120", "130", "140", "150", "160", "170", "180", "190", "200", "210", "220", "230", "240", "250", "260", "270", "280", "290", "300", "310", "320", "330", "340", "350", "360", "370", "380", "390", "400"})
        Me.FontSize.Name = "FontSize"
        Me.FontSize.Size = New System.Drawing.Size(45, 24)
        Me.FontSize.Visible = False
        '
        'FontStyle
        '
        Me.FontStyle.AutoSize = False
        Me.FontStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FontStyle.DropDownWidth = 65
        Me.FontStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FontStyle.Items.AddRange(New Object() {"Regular", "Bold", "Italic", "Bold/Italic"})
        Me.FontStyle.Name = "FontStyle"
        Me.FontStyle.Size = New System.Drawing.Size(55, 24)
        Me.FontStyle.Visible = False
        '
        'ToolStripButton25
        '
        Me.ToolStripButton25.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton25.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton25.Image = CType(resources.GetObject("ToolStripButton25.Image"), System.Drawing.Image)
        Me.ToolStripButton25.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton25.Name = "ToolStripButton25"
        Me.ToolStripButton25.Size = New System.Drawing.Size(44, 44)
        Me.ToolStripButton25.Text = "Generate G-Code"
        '
        'ToolStrip3
        '
        Me.ToolStrip3.ImageScalingSize = New System.Drawing.Size(40, 40)
        Me.ToolStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ArcTextBox, Me.FontCB2, Me.FontSize2, Me.FontStyle2, Me.ToolStripButton37, Me.ToolStripButton38, Me.ArcTextDirection, Me.ArcTextSide})
        Me.ToolStrip3.Location = New System.Drawing.Point(0, 75)
        Me.ToolStrip3.Name = "ToolStrip3"
        Me.ToolStrip3.Size = New System.Drawing.Size(852, 47)
        Me.ToolStrip3.TabIndex = 9
        Me.ToolStrip3.Text = "Arc Text"
        Me.ToolStrip3.Visible = False
        '
        'ArcTextBox
        '
        Me.ArcTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ArcTextBox.Name = "ArcTextBox"
        Me.ArcTextBox.Size = New System.Drawing.Size(250, 47)
        '
        'FontCB2
        '
        Me.FontCB2.AutoSize = False
        Me.FontCB2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FontCB2.DropDownWidth = 200
        Me.FontCB2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FontCB2.Name = "FontCB2"
        Me.FontCB2.Size = New System.Drawing.Size(90, 24)
        '
        'FontSize2
        '
        Me.FontSize2.AutoSize = False
        Me.FontSize2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FontSize2.DropDownWidth = 50
        Me.FontSize2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FontSize2.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31", "32", "33", "34", "35", "36", "37", "38", "39", "40", "41", "42", "43", "44", "45", "46", "47", "48", "49", "50", "51", "52", "53", "54", "55", "56", "57", "58", "59", "60", "65", "70", "75", "80", "85", "90", "95", "100", "110", "120", "130", "140", "150", "160", "170", "180", "190", "200", "210", "220", "230", "240", "250", "260", "270", "280", "290", "300", "310", "320", "330", "340", "350", "360", "370", "380", "390", "400"})
        Me.FontSize2.Name = "FontSize2"
        Me.FontSize2.Size = New System.Drawing.Size(45, 24)
        '
        'FontStyle2
        '
        Me.FontStyle2.AutoSize = False
        Me.FontStyle2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FontStyle2.DropDownWidth = 65
        Me.FontStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FontStyle2.Items.AddRange(New Object() {"Regular", "Bold", "Italic", "Bold/Italic"})
        Me.FontStyle2.Name = "FontStyle2"
        Me.FontStyle2.Size = New System.Drawing.Size(55, 24)
        '
        'ToolStripButton37
        '
        Me.ToolStripButton37.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton37.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton37.Image = CType(resources.GetObject("ToolStripButton37.Image"), System.Drawing.Image)
        Me.ToolStripButton37.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton37.Name = "ToolStripButton37"
        Me.ToolStripButton37.Size = New System.Drawing.Size(44, 44)
        Me.ToolStripButton37.Text = "ToolStripButton33"
        Me.ToolStripButton37.ToolTipText = "Accept"
        '
        'ToolStripButton38
        '
        Me.ToolStripButton38.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton38.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton38.Image = CType(resources.GetObject("ToolStripButton38.Image"), System.Drawing.Image)
        Me.ToolStripButton38.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton38.Name = "ToolStripButton38"
        Me.ToolStripButton38.Size = New System.Drawing.Size(44, 44)
        Me.ToolStripButton38.Text = "ToolStripButton34"
        Me.ToolStripButton38.ToolTipText = "Cancel"
        '
        'ArcTextDirection
        '
        Me.ArcTextDirection.AutoSize = False
        Me.ArcTextDirection.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ArcTextDirection.Items.AddRange(New Object() {"CW", "CCW"})
        Me.ArcTextDirection.Name = "ArcTextDirection"
        Me.ArcTextDirection.Size = New System.Drawing.Size(60, 28)
        Me.ArcTextDirection.ToolTipText = "Direction"
        '
        'ArcTextSide
        '
        Me.ArcTextSide.AutoSize = False
        Me.ArcTextSide.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ArcTextSide.Items.AddRange(New Object() {"Outside", "Inside"})
        Me.ArcTextSide.Name = "ArcTextSide"
        Me.ArcTextSide.Size = New System.Drawing.Size(80, 28)
        Me.ArcTextSide.ToolTipText = "Side"
        '
        'ArcTextNumeric
        '
        Me.ArcTextNumeric.Location = New System.Drawing.Point(687, -2)
        Me.ArcTextNumeric.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.ArcTextNumeric.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.ArcTextNumeric.Name = "ArcTextNumeric"
        Me.ArcTextNumeric.Size = New System.Drawing.Size(120, 27)
        Me.ArcTextNumeric.TabIndex = 10
        Me.ArcTextNumeric.Value = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.ArcTextNumeric.Visible = False
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(852, 555)
        Me.Controls.Add(Me.ArcTextNumeric)
        Me.Controls.Add(Me.ToolStrip2)
        Me.Controls.Add(Me.ToolStrip3)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MinimumSize = New System.Drawing.Size(870, 600)
        Me.Name = "Form1"
        Me.Text = "ValleRio"
        CType(Me.PBOriginal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.ToolStrip3.ResumeLayout(False)
        Me.ToolStrip3.PerformLayout()
        CType(Me.ArcTextNumeric, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
