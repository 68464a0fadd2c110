<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form6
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form6))
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.XRB = New System.Windows.Forms.RadioButton
        Me.YRB = New System.Windows.Forms.RadioButton
        Me.Label7 = New System.Windows.Forms.Label
        Me.RevCB = New System.Windows.Forms.CheckBox
        Me.StepsTB = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.ChangesLabel = New System.Windows.Forms.Label
        Me.OKButton = New System.Windows.Forms.Button
        Me.DiaTB = New System.Windows.Forms.TextBox
        Me.CirTB = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.OrigSteps = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.OrigDir = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(85, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Item Setup"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(12, 115)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(115, 17)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Machine Setup"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(12, 407)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(135, 17)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Pending Changes"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(34, 40)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(69, 17)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Diameter:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(34, 68)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(103, 17)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Circumference:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(34, 149)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(141, 17)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Select axis for rotary:"
        '
        'XRB
        '
        Me.XRB.AutoSize = True
        Me.XRB.Checked = True
        Me.XRB.Location = New System.Drawing.Point(181, 147)
        Me.XRB.Name = "XRB"
        Me.XRB.Size = New System.Drawing.Size(67, 21)
        Me.XRB.TabIndex = 6
        Me.XRB.TabStop = True
        Me.XRB.Text = "X Axis"
        Me.XRB.UseVisualStyleBackColor = True
        '
        'YRB
        '
        Me.YRB.AutoSize = True
        Me.YRB.Location = New System.Drawing.Point(181, 174)
        Me.YRB.Name = "YRB"
        Me.YRB.Size = New System.Drawing.Size(67, 21)
        Me.YRB.TabIndex = 7
        Me.YRB.Text = "Y Axis"
        Me.YRB.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(33, 247)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(125, 17)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "Steps per rotation:"
        '
        'RevCB
        '
        Me.RevCB.AutoSize = True
        Me.RevCB.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.RevCB.Location = New System.Drawing.Point(32, 210)
        Me.RevCB.Name = "RevCB"
        Me.RevCB.Size = New System.Drawing.Size(202, 21)
        Me.RevCB.TabIndex = 9
        Me.RevCB.Text = "Swap direction (for rotary): "
        Me.RevCB.UseVisualStyleBackColor = True
        '
        'StepsTB
        '
        Me.StepsTB.Location = New System.Drawing.Point(164, 244)
        Me.StepsTB.Name = "StepsTB"
        Me.StepsTB.Size = New System.Drawing.Size(78, 22)
        Me.StepsTB.TabIndex = 10
        Me.StepsTB.Text = "3200"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(309, 20)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(350, 325)
        Me.Label9.TabIndex = 12
        Me.Label9.Text = resources.GetString("Label9.Text")
        '
        'ChangesLabel
        '
        Me.ChangesLabel.AutoSize = True
        Me.ChangesLabel.Location = New System.Drawing.Point(34, 442)
        Me.ChangesLabel.Name = "ChangesLabel"
        Me.ChangesLabel.Size = New System.Drawing.Size(64, 34)
        Me.ChangesLabel.TabIndex = 13
        Me.ChangesLabel.Text = "$100=80" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "$3=0"
        '
        'OKButton
        '
        Me.OKButton.Location = New System.Drawing.Point(592, 453)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(75, 23)
        Me.OKButton.TabIndex = 14
        Me.OKButton.Text = "OK"
        Me.OKButton.UseVisualStyleBackColor = True
        '
        'DiaTB
        '
        Me.DiaTB.Location = New System.Drawing.Point(146, 37)
        Me.DiaTB.Name = "DiaTB"
        Me.DiaTB.Size = New System.Drawing.Size(78, 22)
        Me.DiaTB.TabIndex = 15
        Me.DiaTB.Text = "20.0"
        '
        'CirTB
        '
        Me.CirTB.Location = New System.Drawing.Point(146, 65)
        Me.CirTB.Name = "CirTB"
        Me.CirTB.Size = New System.Drawing.Size(78, 22)
        Me.CirTB.TabIndex = 16
        Me.CirTB.Text = "62.83"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(12, 298)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(119, 17)
        Me.Label8.TabIndex = 17
        Me.Label8.Text = "Original Values"
        '
        'OrigSteps
        '
        Me.OrigSteps.Location = New System.Drawing.Point(146, 328)
        Me.OrigSteps.Name = "OrigSteps"
        Me.OrigSteps.Size = New System.Drawing.Size(71, 22)
        Me.OrigSteps.TabIndex = 18
        Me.OrigSteps.Text = "80"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(34, 331)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(99, 17)
        Me.Label10.TabIndex = 19
        Me.Label10.Text = "Steps per mm:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(33, 362)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(105, 17)
        Me.Label11.TabIndex = 20
        Me.Label11.Text = "Direction mask:"
        '
        'OrigDir
        '
        Me.OrigDir.Location = New System.Drawing.Point(146, 359)
        Me.OrigDir.Name = "OrigDir"
        Me.OrigDir.Size = New System.Drawing.Size(71, 22)
        Me.OrigDir.TabIndex = 21
        Me.OrigDir.Text = "0"
        '
        'Form6
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(679, 488)
        Me.Controls.Add(Me.OrigDir)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.OrigSteps)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.CirTB)
        Me.Controls.Add(Me.DiaTB)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.ChangesLabel)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.StepsTB)
        Me.Controls.Add(Me.RevCB)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.YRB)
        Me.Controls.Add(Me.XRB)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Name = "Form6"
        Me.Text = "Rotary Axis Setup"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents XRB As System.Windows.Forms.RadioButton
    Friend WithEvents YRB As System.Windows.Forms.RadioButton
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents RevCB As System.Windows.Forms.CheckBox
    Friend WithEvents StepsTB As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents ChangesLabel As System.Windows.Forms.Label
    Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents DiaTB As System.Windows.Forms.TextBox
    Friend WithEvents CirTB As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents OrigSteps As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents OrigDir As System.Windows.Forms.TextBox
End Class
