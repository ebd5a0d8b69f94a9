<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CircularPatternForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CircularPatternForm))
        Me.PanLeftButton = New System.Windows.Forms.Button()
        Me.PanRightButton = New System.Windows.Forms.Button()
        Me.PanDownButton = New System.Windows.Forms.Button()
        Me.PanUpButton = New System.Windows.Forms.Button()
        Me.ZoomOutButton = New System.Windows.Forms.Button()
        Me.ZoomInButton = New System.Windows.Forms.Button()
        Me.PreviewButton = New System.Windows.Forms.Button()
        Me.OKButton = New System.Windows.Forms.Button()
        Me.CenterGroupBox = New System.Windows.Forms.GroupBox()
        Me.XTextBox = New System.Windows.Forms.TextBox()
        Me.XLabel = New System.Windows.Forms.Label()
        Me.YTextBox = New System.Windows.Forms.TextBox()
        Me.YLabel = New System.Windows.Forms.Label()
        Me.TotalAngleTextBox = New System.Windows.Forms.TextBox()
        Me.TotalAngleLabel = New System.Windows.Forms.Label()
        Me.ArcGroupBox = New System.Windows.Forms.GroupBox()
        Me.RadiusTextBox = New System.Windows.Forms.TextBox()
        Me.RadiusLabel = New System.Windows.Forms.Label()
        Me.StartAngleTextBox = New System.Windows.Forms.TextBox()
        Me.StartAngleLabel = New System.Windows.Forms.Label()
        Me.NumberTextBox = New System.Windows.Forms.TextBox()
        Me.NumberLabel = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.AngleBetweenTextBox = New System.Windows.Forms.TextBox()
        Me.AngleBetweenLabel = New System.Windows.Forms.Label()
        Me.ArcRadioButton = New System.Windows.Forms.RadioButton()
        Me.CenterRadioButton = New System.Windows.Forms.RadioButton()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.GraphicXTextBox = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GraphicYTextBox = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ChooseCenterButton = New System.Windows.Forms.Button()
        Me.SnapOnOffButton = New System.Windows.Forms.Button()
        Me.CenterGroupBox.SuspendLayout()
        Me.ArcGroupBox.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanLeftButton
        '
        Me.PanLeftButton.BackgroundImage = CType(resources.GetObject("PanLeftButton.BackgroundImage"), System.Drawing.Image)
        Me.PanLeftButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PanLeftButton.Location = New System.Drawing.Point(18, 433)
        Me.PanLeftButton.Name = "PanLeftButton"
        Me.PanLeftButton.Size = New System.Drawing.Size(34, 34)
        Me.PanLeftButton.TabIndex = 42
        Me.PanLeftButton.UseVisualStyleBackColor = True
        '
        'PanRightButton
        '
        Me.PanRightButton.BackgroundImage = CType(resources.GetObject("PanRightButton.BackgroundImage"), System.Drawing.Image)
        Me.PanRightButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PanRightButton.Location = New System.Drawing.Point(96, 433)
        Me.PanRightButton.Name = "PanRightButton"
        Me.PanRightButton.Size = New System.Drawing.Size(34, 34)
        Me.PanRightButton.TabIndex = 41
        Me.PanRightButton.UseVisualStyleBackColor = True
        '
        'PanDownButton
        '
        Me.PanDownButton.BackgroundImage = CType(resources.GetObject("PanDownButton.BackgroundImage"), System.Drawing.Image)
        Me.PanDownButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PanDownButton.Location = New System.Drawing.Point(57, 453)
        Me.PanDownButton.Name = "PanDownButton"
        Me.PanDownButton.Size = New System.Drawing.Size(34, 34)
        Me.PanDownButton.TabIndex = 40
        Me.PanDownButton.UseVisualStyleBackColor = True
        '
        'PanUpButton
        '
        Me.PanUpButton.BackgroundImage = CType(resources.GetObject("PanUpButton.BackgroundImage"), System.Drawing.Image)
        Me.PanUpButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PanUpButton.Location = New System.Drawing.Point(57, 413)
        Me.PanUpButton.Name = "PanUpButton"
        Me.PanUpButton.Size = New System.Drawing.Size(34, 34)
        Me.PanUpButton.TabIndex = 39
        Me.PanUpButton.UseVisualStyleBackColor = True
        '
        'ZoomOutButton
        '
        Me.ZoomOutButton.BackgroundImage = CType(resources.GetObject("ZoomOutButton.BackgroundImage"), System.Drawing.Image)
        Me.ZoomOutButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ZoomOutButton.Location = New System.Drawing.Point(140, 433)
        Me.ZoomOutButton.Name = "ZoomOutButton"
        Me.ZoomOutButton.Size = New System.Drawing.Size(34, 34)
        Me.ZoomOutButton.TabIndex = 38
        Me.ZoomOutButton.UseVisualStyleBackColor = True
        '
        'ZoomInButton
        '
        Me.ZoomInButton.BackgroundImage = CType(resources.GetObject("ZoomInButton.BackgroundImage"), System.Drawing.Image)
        Me.ZoomInButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ZoomInButton.Location = New System.Drawing.Point(178, 433)
        Me.ZoomInButton.Name = "ZoomInButton"
        Me.ZoomInButton.Size = New System.Drawing.Size(34, 34)
        Me.ZoomInButton.TabIndex = 37
        Me.ZoomInButton.UseVisualStyleBackColor = True
        '
        'PreviewButton
        '
        Me.PreviewButton.Location = New System.Drawing.Point(22, 378)
        Me.PreviewButton.Name = "PreviewButton"
        Me.PreviewButton.Size = New System.Drawing.Size(90, 27)
        Me.PreviewButton.TabIndex = 36
        Me.PreviewButton.Text = "Preview"
        Me.PreviewButton.UseVisualStyleBackColor = True
        '
        'OKButton
        '
        Me.OKButton.Location = New System.Drawing.Point(118, 378)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(95, 27)
        Me.OKButton.TabIndex = 33
        Me.OKButton.Text = "OK"
        Me.OKButton.UseVisualStyleBackColor = True
        '
        'CenterGroupBox
        '
        Me.CenterGroupBox.Controls.Add(Me.SnapOnOffButton)
        Me.CenterGroupBox.Controls.Add(Me.ChooseCenterButton)
        Me.CenterGroupBox.Controls.Add(Me.XTextBox)
        Me.CenterGroupBox.Controls.Add(Me.XLabel)
        Me.CenterGroupBox.Controls.Add(Me.YTextBox)
        Me.CenterGroupBox.Controls.Add(Me.YLabel)
        Me.CenterGroupBox.Location = New System.Drawing.Point(10, 153)
        Me.CenterGroupBox.Name = "CenterGroupBox"
        Me.CenterGroupBox.Size = New System.Drawing.Size(197, 97)
        Me.CenterGroupBox.TabIndex = 35
        Me.CenterGroupBox.TabStop = False
        Me.CenterGroupBox.Text = "Center"
        '
        'XTextBox
        '
        Me.XTextBox.Location = New System.Drawing.Point(97, 19)
        Me.XTextBox.Name = "XTextBox"
        Me.XTextBox.Size = New System.Drawing.Size(85, 20)
        Me.XTextBox.TabIndex = 4
        '
        'XLabel
        '
        Me.XLabel.AutoSize = True
        Me.XLabel.Location = New System.Drawing.Point(8, 22)
        Me.XLabel.Name = "XLabel"
        Me.XLabel.Size = New System.Drawing.Size(14, 13)
        Me.XLabel.TabIndex = 23
        Me.XLabel.Text = "X"
        '
        'YTextBox
        '
        Me.YTextBox.Location = New System.Drawing.Point(97, 44)
        Me.YTextBox.Name = "YTextBox"
        Me.YTextBox.Size = New System.Drawing.Size(85, 20)
        Me.YTextBox.TabIndex = 5
        '
        'YLabel
        '
        Me.YLabel.AutoSize = True
        Me.YLabel.Location = New System.Drawing.Point(8, 47)
        Me.YLabel.Name = "YLabel"
        Me.YLabel.Size = New System.Drawing.Size(14, 13)
        Me.YLabel.TabIndex = 19
        Me.YLabel.Text = "Y"
        '
        'TotalAngleTextBox
        '
        Me.TotalAngleTextBox.Location = New System.Drawing.Point(101, 45)
        Me.TotalAngleTextBox.Name = "TotalAngleTextBox"
        Me.TotalAngleTextBox.Size = New System.Drawing.Size(85, 20)
        Me.TotalAngleTextBox.TabIndex = 6
        '
        'TotalAngleLabel
        '
        Me.TotalAngleLabel.AutoSize = True
        Me.TotalAngleLabel.Location = New System.Drawing.Point(12, 48)
        Me.TotalAngleLabel.Name = "TotalAngleLabel"
        Me.TotalAngleLabel.Size = New System.Drawing.Size(58, 13)
        Me.TotalAngleLabel.TabIndex = 25
        Me.TotalAngleLabel.Text = "TotalAngle"
        '
        'ArcGroupBox
        '
        Me.ArcGroupBox.Controls.Add(Me.RadiusTextBox)
        Me.ArcGroupBox.Controls.Add(Me.RadiusLabel)
        Me.ArcGroupBox.Controls.Add(Me.StartAngleTextBox)
        Me.ArcGroupBox.Controls.Add(Me.StartAngleLabel)
        Me.ArcGroupBox.Location = New System.Drawing.Point(10, 66)
        Me.ArcGroupBox.Name = "ArcGroupBox"
        Me.ArcGroupBox.Size = New System.Drawing.Size(196, 84)
        Me.ArcGroupBox.TabIndex = 34
        Me.ArcGroupBox.TabStop = False
        Me.ArcGroupBox.Text = "Arc"
        '
        'RadiusTextBox
        '
        Me.RadiusTextBox.Location = New System.Drawing.Point(97, 19)
        Me.RadiusTextBox.Name = "RadiusTextBox"
        Me.RadiusTextBox.Size = New System.Drawing.Size(85, 20)
        Me.RadiusTextBox.TabIndex = 1
        '
        'RadiusLabel
        '
        Me.RadiusLabel.AutoSize = True
        Me.RadiusLabel.Location = New System.Drawing.Point(8, 22)
        Me.RadiusLabel.Name = "RadiusLabel"
        Me.RadiusLabel.Size = New System.Drawing.Size(40, 13)
        Me.RadiusLabel.TabIndex = 23
        Me.RadiusLabel.Text = "Radius"
        '
        'StartAngleTextBox
        '
        Me.StartAngleTextBox.Location = New System.Drawing.Point(97, 45)
        Me.StartAngleTextBox.Name = "StartAngleTextBox"
        Me.StartAngleTextBox.Size = New System.Drawing.Size(85, 20)
        Me.StartAngleTextBox.TabIndex = 2
        '
        'StartAngleLabel
        '
        Me.StartAngleLabel.AutoSize = True
        Me.StartAngleLabel.Location = New System.Drawing.Point(8, 48)
        Me.StartAngleLabel.Name = "StartAngleLabel"
        Me.StartAngleLabel.Size = New System.Drawing.Size(59, 13)
        Me.StartAngleLabel.TabIndex = 19
        Me.StartAngleLabel.Text = "Start Angle"
        '
        'NumberTextBox
        '
        Me.NumberTextBox.Location = New System.Drawing.Point(101, 19)
        Me.NumberTextBox.Name = "NumberTextBox"
        Me.NumberTextBox.Size = New System.Drawing.Size(85, 20)
        Me.NumberTextBox.TabIndex = 3
        '
        'NumberLabel
        '
        Me.NumberLabel.AutoSize = True
        Me.NumberLabel.Location = New System.Drawing.Point(12, 22)
        Me.NumberLabel.Name = "NumberLabel"
        Me.NumberLabel.Size = New System.Drawing.Size(44, 13)
        Me.NumberLabel.TabIndex = 25
        Me.NumberLabel.Text = "Number"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.AngleBetweenTextBox)
        Me.GroupBox3.Controls.Add(Me.AngleBetweenLabel)
        Me.GroupBox3.Controls.Add(Me.TotalAngleTextBox)
        Me.GroupBox3.Controls.Add(Me.TotalAngleLabel)
        Me.GroupBox3.Controls.Add(Me.NumberTextBox)
        Me.GroupBox3.Controls.Add(Me.NumberLabel)
        Me.GroupBox3.Location = New System.Drawing.Point(11, 268)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(215, 104)
        Me.GroupBox3.TabIndex = 43
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Step"
        '
        'AngleBetweenTextBox
        '
        Me.AngleBetweenTextBox.Location = New System.Drawing.Point(101, 71)
        Me.AngleBetweenTextBox.Name = "AngleBetweenTextBox"
        Me.AngleBetweenTextBox.Size = New System.Drawing.Size(85, 20)
        Me.AngleBetweenTextBox.TabIndex = 27
        '
        'AngleBetweenLabel
        '
        Me.AngleBetweenLabel.AutoSize = True
        Me.AngleBetweenLabel.Location = New System.Drawing.Point(13, 74)
        Me.AngleBetweenLabel.Name = "AngleBetweenLabel"
        Me.AngleBetweenLabel.Size = New System.Drawing.Size(79, 13)
        Me.AngleBetweenLabel.TabIndex = 28
        Me.AngleBetweenLabel.Text = "Angle Between"
        '
        'ArcRadioButton
        '
        Me.ArcRadioButton.AutoSize = True
        Me.ArcRadioButton.Location = New System.Drawing.Point(16, 19)
        Me.ArcRadioButton.Name = "ArcRadioButton"
        Me.ArcRadioButton.Size = New System.Drawing.Size(41, 17)
        Me.ArcRadioButton.TabIndex = 44
        Me.ArcRadioButton.TabStop = True
        Me.ArcRadioButton.Text = "Arc"
        Me.ArcRadioButton.UseVisualStyleBackColor = True
        '
        'CenterRadioButton
        '
        Me.CenterRadioButton.AutoSize = True
        Me.CenterRadioButton.Location = New System.Drawing.Point(16, 42)
        Me.CenterRadioButton.Name = "CenterRadioButton"
        Me.CenterRadioButton.Size = New System.Drawing.Size(56, 17)
        Me.CenterRadioButton.TabIndex = 45
        Me.CenterRadioButton.TabStop = True
        Me.CenterRadioButton.Text = "Center"
        Me.CenterRadioButton.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.GraphicXTextBox)
        Me.GroupBox4.Controls.Add(Me.Label1)
        Me.GroupBox4.Controls.Add(Me.GraphicYTextBox)
        Me.GroupBox4.Controls.Add(Me.Label2)
        Me.GroupBox4.Controls.Add(Me.ArcRadioButton)
        Me.GroupBox4.Controls.Add(Me.CenterRadioButton)
        Me.GroupBox4.Controls.Add(Me.ArcGroupBox)
        Me.GroupBox4.Controls.Add(Me.CenterGroupBox)
        Me.GroupBox4.Location = New System.Drawing.Point(12, 4)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(215, 258)
        Me.GroupBox4.TabIndex = 46
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Circular Geometry"
        '
        'GraphicXTextBox
        '
        Me.GraphicXTextBox.Enabled = False
        Me.GraphicXTextBox.Location = New System.Drawing.Point(141, 19)
        Me.GraphicXTextBox.Name = "GraphicXTextBox"
        Me.GraphicXTextBox.Size = New System.Drawing.Size(65, 20)
        Me.GraphicXTextBox.TabIndex = 46
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(81, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(54, 13)
        Me.Label1.TabIndex = 49
        Me.Label1.Text = "Graphic X"
        '
        'GraphicYTextBox
        '
        Me.GraphicYTextBox.Enabled = False
        Me.GraphicYTextBox.Location = New System.Drawing.Point(141, 44)
        Me.GraphicYTextBox.Name = "GraphicYTextBox"
        Me.GraphicYTextBox.Size = New System.Drawing.Size(65, 20)
        Me.GraphicYTextBox.TabIndex = 47
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(81, 46)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(54, 13)
        Me.Label2.TabIndex = 48
        Me.Label2.Text = "Graphic Y"
        '
        'ChooseCenterButton
        '
        Me.ChooseCenterButton.Location = New System.Drawing.Point(11, 70)
        Me.ChooseCenterButton.Name = "ChooseCenterButton"
        Me.ChooseCenterButton.Size = New System.Drawing.Size(79, 21)
        Me.ChooseCenterButton.TabIndex = 34
        Me.ChooseCenterButton.Text = "Choose Point"
        Me.ChooseCenterButton.UseVisualStyleBackColor = True
        '
        'SnapOnOffButton
        '
        Me.SnapOnOffButton.Location = New System.Drawing.Point(108, 70)
        Me.SnapOnOffButton.Name = "SnapOnOffButton"
        Me.SnapOnOffButton.Size = New System.Drawing.Size(74, 21)
        Me.SnapOnOffButton.TabIndex = 35
        Me.SnapOnOffButton.Text = "Snap On"
        Me.SnapOnOffButton.UseVisualStyleBackColor = True
        '
        'CircularPatternForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(238, 491)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.PanLeftButton)
        Me.Controls.Add(Me.PanRightButton)
        Me.Controls.Add(Me.PanDownButton)
        Me.Controls.Add(Me.PanUpButton)
        Me.Controls.Add(Me.ZoomOutButton)
        Me.Controls.Add(Me.ZoomInButton)
        Me.Controls.Add(Me.PreviewButton)
        Me.Controls.Add(Me.OKButton)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "CircularPatternForm"
        Me.Text = "Circular Pattern"
        Me.CenterGroupBox.ResumeLayout(False)
        Me.CenterGroupBox.PerformLayout()
        Me.ArcGroupBox.ResumeLayout(False)
        Me.ArcGroupBox.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanLeftButton As Button
    Friend WithEvents PanRightButton As Button
    Friend WithEvents PanDownButton As Button
    Friend WithEvents PanUpButton As Button
    Friend WithEvents ZoomOutButton As Button
    Friend WithEvents ZoomInButton As Button
    Friend WithEvents PreviewButton As Button
    Friend WithEvents OKButton As Button
    Friend WithEvents CenterGroupBox As GroupBox
    Friend WithEvents TotalAngleTextBox As TextBox
    Friend WithEvents TotalAngleLabel As Label
    Friend WithEvents XTextBox As TextBox
    Friend WithEvents XLabel As Label
    Friend WithEvents YTextBox As TextBox
    Friend WithEvents YLabel As Label
    Friend WithEvents ArcGroupBox As GroupBox
    Friend WithEvents NumberTextBox As TextBox
    Friend WithEvents NumberLabel As Label
    Friend WithEvents RadiusTextBox As TextBox
    Friend WithEvents RadiusLabel As Label
    Friend WithEvents StartAngleTextBox As TextBox
    Friend WithEvents StartAngleLabel As Label
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents AngleBetweenTextBox As TextBox
    Friend WithEvents AngleBetweenLabel As Label
    Friend WithEvents ArcRadioButton As RadioButton
    Friend WithEvents CenterRadioButton As RadioButton
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents GraphicXTextBox As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents GraphicYTextBox As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents ChooseCenterButton As Button
    Friend WithEvents SnapOnOffButton As Button
End Class
