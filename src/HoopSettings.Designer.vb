<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HoopSettings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(HoopSettings))
        Me.Hoop120X120Button = New System.Windows.Forms.Button()
        Me.WidthTextBox = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.HeightTextBox = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.MajorDivisionTextBox = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.MinorDivisionTextBox = New System.Windows.Forms.TextBox()
        Me.Hoop360X350Button = New System.Windows.Forms.Button()
        Me.Hoop360X200Button = New System.Windows.Forms.Button()
        Me.Hoop260X200Button = New System.Windows.Forms.Button()
        Me.Hoop260X150Button = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.SnapDistanceTextBox = New System.Windows.Forms.TextBox()
        Me.Hoop4X4Button = New System.Windows.Forms.Button()
        Me.Hoop5X7Button = New System.Windows.Forms.Button()
        Me.Hoop2X2Button = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.StitchDistanceGuideMarkerTextBox = New System.Windows.Forms.TextBox()
        Me.MillimetersRadioButton = New System.Windows.Forms.RadioButton()
        Me.InchesRadioButton = New System.Windows.Forms.RadioButton()
        Me.CentimetersRadioButton = New System.Windows.Forms.RadioButton()
        Me.SuspendLayout()
        '
        'Hoop120X120Button
        '
        Me.Hoop120X120Button.Location = New System.Drawing.Point(282, 134)
        Me.Hoop120X120Button.Name = "Hoop120X120Button"
        Me.Hoop120X120Button.Size = New System.Drawing.Size(75, 23)
        Me.Hoop120X120Button.TabIndex = 10
        Me.Hoop120X120Button.Text = "120 X 120"
        Me.Hoop120X120Button.UseVisualStyleBackColor = True
        '
        'WidthTextBox
        '
        Me.WidthTextBox.Location = New System.Drawing.Point(166, 41)
        Me.WidthTextBox.Name = "WidthTextBox"
        Me.WidthTextBox.Size = New System.Drawing.Size(100, 20)
        Me.WidthTextBox.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(15, 44)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(35, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Width"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Height"
        '
        'HeightTextBox
        '
        Me.HeightTextBox.Location = New System.Drawing.Point(166, 15)
        Me.HeightTextBox.Name = "HeightTextBox"
        Me.HeightTextBox.Size = New System.Drawing.Size(100, 20)
        Me.HeightTextBox.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(15, 70)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(73, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Major Division"
        '
        'MajorDivisionTextBox
        '
        Me.MajorDivisionTextBox.Location = New System.Drawing.Point(166, 67)
        Me.MajorDivisionTextBox.Name = "MajorDivisionTextBox"
        Me.MajorDivisionTextBox.Size = New System.Drawing.Size(100, 20)
        Me.MajorDivisionTextBox.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(15, 96)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(73, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Minor Division"
        '
        'MinorDivisionTextBox
        '
        Me.MinorDivisionTextBox.Location = New System.Drawing.Point(166, 93)
        Me.MinorDivisionTextBox.Name = "MinorDivisionTextBox"
        Me.MinorDivisionTextBox.Size = New System.Drawing.Size(100, 20)
        Me.MinorDivisionTextBox.TabIndex = 4
        '
        'Hoop360X350Button
        '
        Me.Hoop360X350Button.Location = New System.Drawing.Point(282, 18)
        Me.Hoop360X350Button.Name = "Hoop360X350Button"
        Me.Hoop360X350Button.Size = New System.Drawing.Size(75, 23)
        Me.Hoop360X350Button.TabIndex = 6
        Me.Hoop360X350Button.Text = "360 X 350"
        Me.Hoop360X350Button.UseVisualStyleBackColor = True
        '
        'Hoop360X200Button
        '
        Me.Hoop360X200Button.Location = New System.Drawing.Point(282, 47)
        Me.Hoop360X200Button.Name = "Hoop360X200Button"
        Me.Hoop360X200Button.Size = New System.Drawing.Size(75, 23)
        Me.Hoop360X200Button.TabIndex = 7
        Me.Hoop360X200Button.Text = "360 X 200"
        Me.Hoop360X200Button.UseVisualStyleBackColor = True
        '
        'Hoop260X200Button
        '
        Me.Hoop260X200Button.Location = New System.Drawing.Point(282, 76)
        Me.Hoop260X200Button.Name = "Hoop260X200Button"
        Me.Hoop260X200Button.Size = New System.Drawing.Size(75, 23)
        Me.Hoop260X200Button.TabIndex = 8
        Me.Hoop260X200Button.Text = "260 X 200"
        Me.Hoop260X200Button.UseVisualStyleBackColor = True
        '
        'Hoop260X150Button
        '
        Me.Hoop260X150Button.Location = New System.Drawing.Point(282, 105)
        Me.Hoop260X150Button.Name = "Hoop260X150Button"
        Me.Hoop260X150Button.Size = New System.Drawing.Size(75, 23)
        Me.Hoop260X150Button.TabIndex = 9
        Me.Hoop260X150Button.Text = "260 X 150"
        Me.Hoop260X150Button.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(15, 122)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(77, 13)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "Snap Distance"
        '
        'SnapDistanceTextBox
        '
        Me.SnapDistanceTextBox.Location = New System.Drawing.Point(166, 119)
        Me.SnapDistanceTextBox.Name = "SnapDistanceTextBox"
        Me.SnapDistanceTextBox.Size = New System.Drawing.Size(100, 20)
        Me.SnapDistanceTextBox.TabIndex = 5
        '
        'Hoop4X4Button
        '
        Me.Hoop4X4Button.Location = New System.Drawing.Point(375, 105)
        Me.Hoop4X4Button.Name = "Hoop4X4Button"
        Me.Hoop4X4Button.Size = New System.Drawing.Size(75, 23)
        Me.Hoop4X4Button.TabIndex = 16
        Me.Hoop4X4Button.Text = "4"" X 4"""
        Me.Hoop4X4Button.UseVisualStyleBackColor = True
        '
        'Hoop5X7Button
        '
        Me.Hoop5X7Button.Location = New System.Drawing.Point(375, 76)
        Me.Hoop5X7Button.Name = "Hoop5X7Button"
        Me.Hoop5X7Button.Size = New System.Drawing.Size(75, 23)
        Me.Hoop5X7Button.TabIndex = 17
        Me.Hoop5X7Button.Text = "5"" X 7"""
        Me.Hoop5X7Button.UseVisualStyleBackColor = True
        '
        'Hoop2X2Button
        '
        Me.Hoop2X2Button.Location = New System.Drawing.Point(375, 134)
        Me.Hoop2X2Button.Name = "Hoop2X2Button"
        Me.Hoop2X2Button.Size = New System.Drawing.Size(75, 23)
        Me.Hoop2X2Button.TabIndex = 18
        Me.Hoop2X2Button.Text = "2"" X 2"""
        Me.Hoop2X2Button.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(15, 148)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(146, 13)
        Me.Label6.TabIndex = 20
        Me.Label6.Text = "Stitch Distance Guide Marker"
        '
        'StitchDistanceGuideMarkerTextBox
        '
        Me.StitchDistanceGuideMarkerTextBox.Location = New System.Drawing.Point(166, 145)
        Me.StitchDistanceGuideMarkerTextBox.Name = "StitchDistanceGuideMarkerTextBox"
        Me.StitchDistanceGuideMarkerTextBox.Size = New System.Drawing.Size(100, 20)
        Me.StitchDistanceGuideMarkerTextBox.TabIndex = 19
        '
        'MillimetersRadioButton
        '
        Me.MillimetersRadioButton.AutoSize = True
        Me.MillimetersRadioButton.Location = New System.Drawing.Point(18, 176)
        Me.MillimetersRadioButton.Name = "MillimetersRadioButton"
        Me.MillimetersRadioButton.Size = New System.Drawing.Size(73, 17)
        Me.MillimetersRadioButton.TabIndex = 21
        Me.MillimetersRadioButton.TabStop = True
        Me.MillimetersRadioButton.Text = "Millimeters"
        Me.MillimetersRadioButton.UseVisualStyleBackColor = True
        '
        'InchesRadioButton
        '
        Me.InchesRadioButton.AutoSize = True
        Me.InchesRadioButton.Location = New System.Drawing.Point(18, 229)
        Me.InchesRadioButton.Name = "InchesRadioButton"
        Me.InchesRadioButton.Size = New System.Drawing.Size(57, 17)
        Me.InchesRadioButton.TabIndex = 22
        Me.InchesRadioButton.TabStop = True
        Me.InchesRadioButton.Text = "Inches"
        Me.InchesRadioButton.UseVisualStyleBackColor = True
        '
        'CentimetersRadioButton
        '
        Me.CentimetersRadioButton.AutoSize = True
        Me.CentimetersRadioButton.Location = New System.Drawing.Point(18, 203)
        Me.CentimetersRadioButton.Name = "CentimetersRadioButton"
        Me.CentimetersRadioButton.Size = New System.Drawing.Size(80, 17)
        Me.CentimetersRadioButton.TabIndex = 23
        Me.CentimetersRadioButton.TabStop = True
        Me.CentimetersRadioButton.Text = "Centimeters"
        Me.CentimetersRadioButton.UseVisualStyleBackColor = True
        '
        'HoopSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(463, 256)
        Me.Controls.Add(Me.CentimetersRadioButton)
        Me.Controls.Add(Me.InchesRadioButton)
        Me.Controls.Add(Me.MillimetersRadioButton)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.StitchDistanceGuideMarkerTextBox)
        Me.Controls.Add(Me.Hoop2X2Button)
        Me.Controls.Add(Me.Hoop5X7Button)
        Me.Controls.Add(Me.Hoop4X4Button)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.SnapDistanceTextBox)
        Me.Controls.Add(Me.Hoop260X150Button)
        Me.Controls.Add(Me.Hoop260X200Button)
        Me.Controls.Add(Me.Hoop360X200Button)
        Me.Controls.Add(Me.Hoop360X350Button)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.MinorDivisionTextBox)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.MajorDivisionTextBox)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.HeightTextBox)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.WidthTextBox)
        Me.Controls.Add(Me.Hoop120X120Button)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "HoopSettings"
        Me.Text = "HoopSettings"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Hoop120X120Button As System.Windows.Forms.Button
    Friend WithEvents WidthTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents HeightTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents MajorDivisionTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents MinorDivisionTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Hoop360X350Button As System.Windows.Forms.Button
    Friend WithEvents Hoop360X200Button As System.Windows.Forms.Button
    Friend WithEvents Hoop260X200Button As System.Windows.Forms.Button
    Friend WithEvents Hoop260X150Button As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents SnapDistanceTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Hoop4X4Button As System.Windows.Forms.Button
    Friend WithEvents Hoop5X7Button As System.Windows.Forms.Button
    Friend WithEvents Hoop2X2Button As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents StitchDistanceGuideMarkerTextBox As System.Windows.Forms.TextBox
    Friend WithEvents MillimetersRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents InchesRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents CentimetersRadioButton As System.Windows.Forms.RadioButton
End Class
