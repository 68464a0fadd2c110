<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form5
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form5))
        Me.SketchSetupPanel = New System.Windows.Forms.Panel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.SYSize = New System.Windows.Forms.NumericUpDown()
        Me.SXSize = New System.Windows.Forms.NumericUpDown()
        Me.RadioButton5 = New System.Windows.Forms.RadioButton()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SketchAdjustPanel = New System.Windows.Forms.Panel()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.YHeight = New System.Windows.Forms.TextBox()
        Me.XWidth = New System.Windows.Forms.TextBox()
        Me.TextAlignCB = New System.Windows.Forms.ComboBox()
        Me.BigTextBox = New System.Windows.Forms.TextBox()
        Me.FlipCB = New System.Windows.Forms.CheckBox()
        Me.Rotation = New System.Windows.Forms.TextBox()
        Me.YEnd = New System.Windows.Forms.TextBox()
        Me.XEnd = New System.Windows.Forms.TextBox()
        Me.YStart = New System.Windows.Forms.TextBox()
        Me.XStart = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.yh = New System.Windows.Forms.Label()
        Me.xw = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.YLoc2 = New System.Windows.Forms.Label()
        Me.XLoc2 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.YLoc1 = New System.Windows.Forms.Label()
        Me.XLoc1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.CanvasSizePanel = New System.Windows.Forms.Panel()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.SketchRescalePanel = New System.Windows.Forms.Panel()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.NSHeight = New System.Windows.Forms.TextBox()
        Me.NSWidth = New System.Windows.Forms.TextBox()
        Me.SOSizeLabel = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.SketchSetupPanel.SuspendLayout()
        CType(Me.SYSize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SXSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SketchAdjustPanel.SuspendLayout()
        Me.CanvasSizePanel.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SketchRescalePanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'SketchSetupPanel
        '
        Me.SketchSetupPanel.Controls.Add(Me.Button1)
        Me.SketchSetupPanel.Controls.Add(Me.Label3)
        Me.SketchSetupPanel.Controls.Add(Me.Label2)
        Me.SketchSetupPanel.Controls.Add(Me.SYSize)
        Me.SketchSetupPanel.Controls.Add(Me.SXSize)
        Me.SketchSetupPanel.Controls.Add(Me.RadioButton5)
        Me.SketchSetupPanel.Controls.Add(Me.RadioButton4)
        Me.SketchSetupPanel.Controls.Add(Me.RadioButton3)
        Me.SketchSetupPanel.Controls.Add(Me.RadioButton2)
        Me.SketchSetupPanel.Controls.Add(Me.RadioButton1)
        Me.SketchSetupPanel.Controls.Add(Me.Label1)
        Me.SketchSetupPanel.Location = New System.Drawing.Point(12, 12)
        Me.SketchSetupPanel.Name = "SketchSetupPanel"
        Me.SketchSetupPanel.Size = New System.Drawing.Size(512, 240)
        Me.SketchSetupPanel.TabIndex = 0
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(414, 197)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(73, 33)
        Me.Button1.TabIndex = 10
        Me.Button1.Text = "OK"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(290, 119)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(29, 29)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Y"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(290, 79)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(30, 29)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "X"
        '
        'SYSize
        '
        Me.SYSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SYSize.Location = New System.Drawing.Point(326, 117)
        Me.SYSize.Maximum = New Decimal(New Integer() {850, 0, 0, 0})
        Me.SYSize.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.SYSize.Name = "SYSize"
        Me.SYSize.Size = New System.Drawing.Size(92, 34)
        Me.SYSize.TabIndex = 7
        Me.SYSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.SYSize.Value = New Decimal(New Integer() {300, 0, 0, 0})
        '
        'SXSize
        '
        Me.SXSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SXSize.Location = New System.Drawing.Point(326, 77)
        Me.SXSize.Maximum = New Decimal(New Integer() {1200, 0, 0, 0})
        Me.SXSize.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.SXSize.Name = "SXSize"
        Me.SXSize.Size = New System.Drawing.Size(92, 34)
        Me.SXSize.TabIndex = 6
        Me.SXSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.SXSize.Value = New Decimal(New Integer() {400, 0, 0, 0})
        '
        'RadioButton5
        '
        Me.RadioButton5.AutoSize = True
        Me.RadioButton5.Location = New System.Drawing.Point(82, 169)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.Size = New System.Drawing.Size(76, 21)
        Me.RadioButton5.TabIndex = 5
        Me.RadioButton5.Text = "Custom"
        Me.RadioButton5.UseVisualStyleBackColor = True
        '
        'RadioButton4
        '
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.Location = New System.Drawing.Point(82, 142)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(103, 21)
        Me.RadioButton4.TabIndex = 4
        Me.RadioButton4.Text = "LaserXL A0"
        Me.RadioButton4.UseVisualStyleBackColor = True
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Checked = True
        Me.RadioButton3.Location = New System.Drawing.Point(82, 115)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(127, 21)
        Me.RadioButton3.TabIndex = 3
        Me.RadioButton3.TabStop = True
        Me.RadioButton3.Text = "Eleks Maker A3"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(82, 88)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(127, 21)
        Me.RadioButton2.TabIndex = 2
        Me.RadioButton2.Text = "Eleks Maker A5"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(82, 61)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(105, 21)
        Me.RadioButton1.TabIndex = 1
        Me.RadioButton1.Text = "Benbox Mini"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(133, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Select drawing size:"
        '
        'SketchAdjustPanel
        '
        Me.SketchAdjustPanel.Controls.Add(Me.Button3)
        Me.SketchAdjustPanel.Controls.Add(Me.YHeight)
        Me.SketchAdjustPanel.Controls.Add(Me.XWidth)
        Me.SketchAdjustPanel.Controls.Add(Me.TextAlignCB)
        Me.SketchAdjustPanel.Controls.Add(Me.BigTextBox)
        Me.SketchAdjustPanel.Controls.Add(Me.FlipCB)
        Me.SketchAdjustPanel.Controls.Add(Me.Rotation)
        Me.SketchAdjustPanel.Controls.Add(Me.YEnd)
        Me.SketchAdjustPanel.Controls.Add(Me.XEnd)
        Me.SketchAdjustPanel.Controls.Add(Me.YStart)
        Me.SketchAdjustPanel.Controls.Add(Me.XStart)
        Me.SketchAdjustPanel.Controls.Add(Me.Label7)
        Me.SketchAdjustPanel.Controls.Add(Me.yh)
        Me.SketchAdjustPanel.Controls.Add(Me.xw)
        Me.SketchAdjustPanel.Controls.Add(Me.Label9)
        Me.SketchAdjustPanel.Controls.Add(Me.YLoc2)
        Me.SketchAdjustPanel.Controls.Add(Me.XLoc2)
        Me.SketchAdjustPanel.Controls.Add(Me.Label6)
        Me.SketchAdjustPanel.Controls.Add(Me.Label5)
        Me.SketchAdjustPanel.Controls.Add(Me.YLoc1)
        Me.SketchAdjustPanel.Controls.Add(Me.XLoc1)
        Me.SketchAdjustPanel.Controls.Add(Me.Label4)
        Me.SketchAdjustPanel.Controls.Add(Me.Button2)
        Me.SketchAdjustPanel.Location = New System.Drawing.Point(12, 12)
        Me.SketchAdjustPanel.Name = "SketchAdjustPanel"
        Me.SketchAdjustPanel.Size = New System.Drawing.Size(512, 245)
        Me.SketchAdjustPanel.TabIndex = 1
        Me.SketchAdjustPanel.Visible = False
        '
        'Button3
        '
        Me.Button3.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.Location = New System.Drawing.Point(377, 210)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(70, 27)
        Me.Button3.TabIndex = 23
        Me.Button3.Text = "Cancel"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'YHeight
        '
        Me.YHeight.Location = New System.Drawing.Point(301, 90)
        Me.YHeight.Name = "YHeight"
        Me.YHeight.Size = New System.Drawing.Size(74, 22)
        Me.YHeight.TabIndex = 22
        '
        'XWidth
        '
        Me.XWidth.Location = New System.Drawing.Point(301, 66)
        Me.XWidth.Name = "XWidth"
        Me.XWidth.Size = New System.Drawing.Size(74, 22)
        Me.XWidth.TabIndex = 21
        '
        'TextAlignCB
        '
        Me.TextAlignCB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TextAlignCB.FormattingEnabled = True
        Me.TextAlignCB.Items.AddRange(New Object() {"Left Aligned", "Center Aligned", "Right Aligned"})
        Me.TextAlignCB.Location = New System.Drawing.Point(377, 131)
        Me.TextAlignCB.Name = "TextAlignCB"
        Me.TextAlignCB.Size = New System.Drawing.Size(110, 24)
        Me.TextAlignCB.TabIndex = 20
        '
        'BigTextBox
        '
        Me.BigTextBox.Location = New System.Drawing.Point(18, 131)
        Me.BigTextBox.Multiline = True
        Me.BigTextBox.Name = "BigTextBox"
        Me.BigTextBox.Size = New System.Drawing.Size(342, 101)
        Me.BigTextBox.TabIndex = 19
        '
        'FlipCB
        '
        Me.FlipCB.AutoSize = True
        Me.FlipCB.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.FlipCB.Location = New System.Drawing.Point(391, 89)
        Me.FlipCB.Name = "FlipCB"
        Me.FlipCB.Size = New System.Drawing.Size(95, 21)
        Me.FlipCB.TabIndex = 18
        Me.FlipCB.Text = "Flip Y-Axis"
        Me.FlipCB.UseVisualStyleBackColor = True
        '
        'Rotation
        '
        Me.Rotation.Location = New System.Drawing.Point(412, 66)
        Me.Rotation.Name = "Rotation"
        Me.Rotation.Size = New System.Drawing.Size(74, 22)
        Me.Rotation.TabIndex = 17
        '
        'YEnd
        '
        Me.YEnd.Location = New System.Drawing.Point(177, 90)
        Me.YEnd.Name = "YEnd"
        Me.YEnd.Size = New System.Drawing.Size(74, 22)
        Me.YEnd.TabIndex = 16
        '
        'XEnd
        '
        Me.XEnd.Location = New System.Drawing.Point(177, 66)
        Me.XEnd.Name = "XEnd"
        Me.XEnd.Size = New System.Drawing.Size(74, 22)
        Me.XEnd.TabIndex = 15
        '
        'YStart
        '
        Me.YStart.Location = New System.Drawing.Point(52, 90)
        Me.YStart.Name = "YStart"
        Me.YStart.Size = New System.Drawing.Size(74, 22)
        Me.YStart.TabIndex = 14
        '
        'XStart
        '
        Me.XStart.Location = New System.Drawing.Point(52, 66)
        Me.XStart.Name = "XStart"
        Me.XStart.Size = New System.Drawing.Size(74, 22)
        Me.XStart.TabIndex = 13
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(409, 41)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(65, 17)
        Me.Label7.TabIndex = 11
        Me.Label7.Text = "Rotation:"
        '
        'yh
        '
        Me.yh.AutoSize = True
        Me.yh.Location = New System.Drawing.Point(278, 93)
        Me.yh.Name = "yh"
        Me.yh.Size = New System.Drawing.Size(18, 17)
        Me.yh.TabIndex = 10
        Me.yh.Text = "H"
        '
        'xw
        '
        Me.xw.AutoSize = True
        Me.xw.Location = New System.Drawing.Point(278, 69)
        Me.xw.Name = "xw"
        Me.xw.Size = New System.Drawing.Size(21, 17)
        Me.xw.TabIndex = 9
        Me.xw.Text = "W"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(282, 41)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(85, 17)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "Dimensions:"
        '
        'YLoc2
        '
        Me.YLoc2.AutoSize = True
        Me.YLoc2.Location = New System.Drawing.Point(154, 93)
        Me.YLoc2.Name = "YLoc2"
        Me.YLoc2.Size = New System.Drawing.Size(17, 17)
        Me.YLoc2.TabIndex = 7
        Me.YLoc2.Text = "Y"
        '
        'XLoc2
        '
        Me.XLoc2.AutoSize = True
        Me.XLoc2.Location = New System.Drawing.Point(154, 69)
        Me.XLoc2.Name = "XLoc2"
        Me.XLoc2.Size = New System.Drawing.Size(17, 17)
        Me.XLoc2.TabIndex = 6
        Me.XLoc2.Text = "X"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(156, 41)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(91, 17)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "End Position:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(25, 41)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(96, 17)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Start Position:"
        '
        'YLoc1
        '
        Me.YLoc1.AutoSize = True
        Me.YLoc1.Location = New System.Drawing.Point(24, 93)
        Me.YLoc1.Name = "YLoc1"
        Me.YLoc1.Size = New System.Drawing.Size(17, 17)
        Me.YLoc1.TabIndex = 3
        Me.YLoc1.Text = "Y"
        '
        'XLoc1
        '
        Me.XLoc1.AutoSize = True
        Me.XLoc1.Location = New System.Drawing.Point(24, 69)
        Me.XLoc1.Name = "XLoc1"
        Me.XLoc1.Size = New System.Drawing.Size(17, 17)
        Me.XLoc1.TabIndex = 2
        Me.XLoc1.Text = "X"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(214, 7)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(65, 20)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Label4"
        '
        'Button2
        '
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Location = New System.Drawing.Point(453, 210)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(56, 27)
        Me.Button2.TabIndex = 0
        Me.Button2.Text = "OK"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'CanvasSizePanel
        '
        Me.CanvasSizePanel.Controls.Add(Me.Button6)
        Me.CanvasSizePanel.Controls.Add(Me.Label13)
        Me.CanvasSizePanel.Controls.Add(Me.Label12)
        Me.CanvasSizePanel.Controls.Add(Me.Label11)
        Me.CanvasSizePanel.Controls.Add(Me.Label10)
        Me.CanvasSizePanel.Controls.Add(Me.Button5)
        Me.CanvasSizePanel.Controls.Add(Me.Button4)
        Me.CanvasSizePanel.Controls.Add(Me.Label8)
        Me.CanvasSizePanel.Controls.Add(Me.TextBox4)
        Me.CanvasSizePanel.Controls.Add(Me.TextBox3)
        Me.CanvasSizePanel.Controls.Add(Me.TextBox2)
        Me.CanvasSizePanel.Controls.Add(Me.TextBox1)
        Me.CanvasSizePanel.Controls.Add(Me.PictureBox1)
        Me.CanvasSizePanel.Location = New System.Drawing.Point(12, 12)
        Me.CanvasSizePanel.Name = "CanvasSizePanel"
        Me.CanvasSizePanel.Size = New System.Drawing.Size(512, 240)
        Me.CanvasSizePanel.TabIndex = 2
        Me.CanvasSizePanel.Visible = False
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(18, 207)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(75, 23)
        Me.Button6.TabIndex = 12
        Me.Button6.Text = "Reset"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(388, 163)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label13.Size = New System.Drawing.Size(60, 17)
        Me.Label13.TabIndex = 11
        Me.Label13.Text = "0"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(388, 142)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label12.Size = New System.Drawing.Size(60, 17)
        Me.Label12.TabIndex = 10
        Me.Label12.Text = "0"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(337, 163)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(53, 17)
        Me.Label11.TabIndex = 9
        Me.Label11.Text = "Height:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(337, 142)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(48, 17)
        Me.Label10.TabIndex = 8
        Me.Label10.Text = "Width:"
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(337, 207)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(75, 23)
        Me.Button5.TabIndex = 7
        Me.Button5.Text = "Cancel"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(427, 207)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(75, 23)
        Me.Button4.TabIndex = 6
        Me.Button4.Text = "OK"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(334, 21)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(168, 104)
        Me.Label8.TabIndex = 5
        Me.Label8.Text = "Enter positive values to" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "increase Sketch canvas," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "or use neg" & _
    "ative values" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "to reduce the canvas."
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(202, 87)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(85, 22)
        Me.TextBox4.TabIndex = 4
        Me.TextBox4.Text = "0"
        Me.TextBox4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(19, 87)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(85, 22)
        Me.TextBox3.TabIndex = 3
        Me.TextBox3.Text = "0"
        Me.TextBox3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(113, 155)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(85, 22)
        Me.TextBox2.TabIndex = 2
        Me.TextBox2.Text = "0"
        Me.TextBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(113, 28)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(85, 22)
        Me.TextBox1.TabIndex = 1
        Me.TextBox1.Text = "0"
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PictureBox1
        '
        Me.PictureBox1.BackgroundImage = CType(resources.GetObject("PictureBox1.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PictureBox1.InitialImage = Nothing
        Me.PictureBox1.Location = New System.Drawing.Point(123, 69)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(66, 63)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'SketchRescalePanel
        '
        Me.SketchRescalePanel.Controls.Add(Me.Label19)
        Me.SketchRescalePanel.Controls.Add(Me.Button8)
        Me.SketchRescalePanel.Controls.Add(Me.Button7)
        Me.SketchRescalePanel.Controls.Add(Me.Label18)
        Me.SketchRescalePanel.Controls.Add(Me.Label17)
        Me.SketchRescalePanel.Controls.Add(Me.NSHeight)
        Me.SketchRescalePanel.Controls.Add(Me.NSWidth)
        Me.SketchRescalePanel.Controls.Add(Me.SOSizeLabel)
        Me.SketchRescalePanel.Controls.Add(Me.Label16)
        Me.SketchRescalePanel.Controls.Add(Me.Label15)
        Me.SketchRescalePanel.Controls.Add(Me.Label14)
        Me.SketchRescalePanel.Location = New System.Drawing.Point(12, 12)
        Me.SketchRescalePanel.Name = "SketchRescalePanel"
        Me.SketchRescalePanel.Size = New System.Drawing.Size(512, 240)
        Me.SketchRescalePanel.TabIndex = 3
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(49, 155)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(216, 51)
        Me.Label19.TabIndex = 10
        Me.Label19.Text = "Aspect ratio is locked, changing" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "width or height will result in the" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "other dimension being c" & _
            "alculated"
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(315, 187)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(81, 31)
        Me.Button8.TabIndex = 9
        Me.Button8.Text = "Cancel"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(414, 187)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(81, 31)
        Me.Button7.TabIndex = 8
        Me.Button7.Text = "OK"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(215, 103)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(14, 17)
        Me.Label18.TabIndex = 7
        Me.Label18.Text = "x"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(330, 102)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(30, 17)
        Me.Label17.TabIndex = 6
        Me.Label17.Text = "mm"
        '
        'NSHeight
        '
        Me.NSHeight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NSHeight.Location = New System.Drawing.Point(235, 93)
        Me.NSHeight.Name = "NSHeight"
        Me.NSHeight.Size = New System.Drawing.Size(80, 30)
        Me.NSHeight.TabIndex = 5
        '
        'NSWidth
        '
        Me.NSWidth.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NSWidth.Location = New System.Drawing.Point(129, 92)
        Me.NSWidth.Name = "NSWidth"
        Me.NSWidth.Size = New System.Drawing.Size(80, 30)
        Me.NSWidth.TabIndex = 4
        '
        'SOSizeLabel
        '
        Me.SOSizeLabel.AutoSize = True
        Me.SOSizeLabel.Location = New System.Drawing.Point(156, 61)
        Me.SOSizeLabel.Name = "SOSizeLabel"
        Me.SOSizeLabel.Size = New System.Drawing.Size(112, 17)
        Me.SOSizeLabel.TabIndex = 3
        Me.SOSizeLabel.Text = "____ x ____ mm"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(49, 102)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(70, 17)
        Me.Label16.TabIndex = 2
        Me.Label16.Text = "New Size:"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(49, 61)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(92, 17)
        Me.Label15.TabIndex = 1
        Me.Label15.Text = "Original Size:"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(20, 16)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(120, 17)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "Rescale Sketch"
        '
        'Form5
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(536, 264)
        Me.Controls.Add(Me.SketchRescalePanel)
        Me.Controls.Add(Me.SketchAdjustPanel)
        Me.Controls.Add(Me.CanvasSizePanel)
        Me.Controls.Add(Me.SketchSetupPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form5"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Sketch Settings"
        Me.SketchSetupPanel.ResumeLayout(False)
        Me.SketchSetupPanel.PerformLayout()
        CType(Me.SYSize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SXSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SketchAdjustPanel.ResumeLayout(False)
        Me.SketchAdjustPanel.PerformLayout()
        Me.CanvasSizePanel.ResumeLayout(False)
        Me.CanvasSizePanel.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SketchRescalePanel.ResumeLayout(False)
        Me.SketchRescalePanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SketchSetupPanel As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents SYSize As System.Windows.Forms.NumericUpDown
    Friend WithEvents SXSize As System.Windows.Forms.NumericUpDown
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents SketchAdjustPanel As System.Windows.Forms.Panel
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Rotation As System.Windows.Forms.TextBox
    Friend WithEvents YEnd As System.Windows.Forms.TextBox
    Friend WithEvents XEnd As System.Windows.Forms.TextBox
    Friend WithEvents YStart As System.Windows.Forms.TextBox
    Friend WithEvents XStart As System.Windows.Forms.TextBox
    Friend WithEvents yh As System.Windows.Forms.Label
    Friend WithEvents xw As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents YLoc2 As System.Windows.Forms.Label
    Friend WithEvents XLoc2 As System.Windows.Forms.Label
    Friend WithEvents YLoc1 As System.Windows.Forms.Label
    Friend WithEvents XLoc1 As System.Windows.Forms.Label
    Friend WithEvents FlipCB As System.Windows.Forms.CheckBox
    Friend WithEvents TextAlignCB As System.Windows.Forms.ComboBox
    Friend WithEvents BigTextBox As System.Windows.Forms.TextBox
    Friend WithEvents YHeight As System.Windows.Forms.TextBox
    Friend WithEvents XWidth As System.Windows.Forms.TextBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents CanvasSizePanel As System.Windows.Forms.Panel
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents SketchRescalePanel As System.Windows.Forms.Panel
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents SOSizeLabel As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents NSHeight As System.Windows.Forms.TextBox
    Friend WithEvents NSWidth As System.Windows.Forms.TextBox
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
End Class
