<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MoveByDimensionForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MoveByDimensionForm))
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.NewXTextBox = New System.Windows.Forms.TextBox()
        Me.XLabel = New System.Windows.Forms.Label()
        Me.NewYTextBox = New System.Windows.Forms.TextBox()
        Me.YLabel = New System.Windows.Forms.Label()
        Me.GraphicXTextBox = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GraphicYTextBox = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.PreviewButton = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.CenterOnOriginButton = New System.Windows.Forms.Button()
        Me.NudgeLeftDownButton = New System.Windows.Forms.Button()
        Me.NudgeRightDownButton = New System.Windows.Forms.Button()
        Me.NudgeLeftUpButton = New System.Windows.Forms.Button()
        Me.NudgeRightUpButton = New System.Windows.Forms.Button()
        Me.NudgeLeftButton = New System.Windows.Forms.Button()
        Me.NudgeRightButton = New System.Windows.Forms.Button()
        Me.NudgeDownButton = New System.Windows.Forms.Button()
        Me.NudgeUpButton = New System.Windows.Forms.Button()
        Me.YNudgeTextBox = New System.Windows.Forms.TextBox()
        Me.YNudgeLabel = New System.Windows.Forms.Label()
        Me.XNudgeTextBox = New System.Windows.Forms.TextBox()
        Me.XNudgeLabel = New System.Windows.Forms.Label()
        Me.PanLeftButton = New System.Windows.Forms.Button()
        Me.PanRightButton = New System.Windows.Forms.Button()
        Me.PanDownButton = New System.Windows.Forms.Button()
        Me.PanUpButton = New System.Windows.Forms.Button()
        Me.ZoomOutButton = New System.Windows.Forms.Button()
        Me.ZoomInButton = New System.Windows.Forms.Button()
        Me.OKButton = New System.Windows.Forms.Button()
        Me.NudgeToOriginButton = New System.Windows.Forms.Button()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.NewXTextBox)
        Me.GroupBox4.Controls.Add(Me.XLabel)
        Me.GroupBox4.Controls.Add(Me.NewYTextBox)
        Me.GroupBox4.Controls.Add(Me.YLabel)
        Me.GroupBox4.Controls.Add(Me.GraphicXTextBox)
        Me.GroupBox4.Controls.Add(Me.Label1)
        Me.GroupBox4.Controls.Add(Me.GraphicYTextBox)
        Me.GroupBox4.Controls.Add(Me.Label2)
        Me.GroupBox4.Controls.Add(Me.PreviewButton)
        Me.GroupBox4.Location = New System.Drawing.Point(12, 11)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(215, 151)
        Me.GroupBox4.TabIndex = 56
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Geometry"
        '
        'NewXTextBox
        '
        Me.NewXTextBox.Location = New System.Drawing.Point(111, 66)
        Me.NewXTextBox.Name = "NewXTextBox"
        Me.NewXTextBox.Size = New System.Drawing.Size(81, 20)
        Me.NewXTextBox.TabIndex = 50
        '
        'XLabel
        '
        Me.XLabel.AutoSize = True
        Me.XLabel.Location = New System.Drawing.Point(14, 69)
        Me.XLabel.Name = "XLabel"
        Me.XLabel.Size = New System.Drawing.Size(39, 13)
        Me.XLabel.TabIndex = 53
        Me.XLabel.Text = "New X"
        '
        'NewYTextBox
        '
        Me.NewYTextBox.Location = New System.Drawing.Point(111, 91)
        Me.NewYTextBox.Name = "NewYTextBox"
        Me.NewYTextBox.Size = New System.Drawing.Size(81, 20)
        Me.NewYTextBox.TabIndex = 51
        '
        'YLabel
        '
        Me.YLabel.AutoSize = True
        Me.YLabel.Location = New System.Drawing.Point(14, 94)
        Me.YLabel.Name = "YLabel"
        Me.YLabel.Size = New System.Drawing.Size(39, 13)
        Me.YLabel.TabIndex = 52
        Me.YLabel.Text = "New Y"
        '
        'GraphicXTextBox
        '
        Me.GraphicXTextBox.Enabled = False
        Me.GraphicXTextBox.Location = New System.Drawing.Point(110, 17)
        Me.GraphicXTextBox.Name = "GraphicXTextBox"
        Me.GraphicXTextBox.Size = New System.Drawing.Size(81, 20)
        Me.GraphicXTextBox.TabIndex = 46
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(14, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(91, 13)
        Me.Label1.TabIndex = 49
        Me.Label1.Text = "Graphic Current X"
        '
        'GraphicYTextBox
        '
        Me.GraphicYTextBox.Enabled = False
        Me.GraphicYTextBox.Location = New System.Drawing.Point(110, 41)
        Me.GraphicYTextBox.Name = "GraphicYTextBox"
        Me.GraphicYTextBox.Size = New System.Drawing.Size(81, 20)
        Me.GraphicYTextBox.TabIndex = 47
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(14, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(91, 13)
        Me.Label2.TabIndex = 48
        Me.Label2.Text = "Graphic Current Y"
        '
        'PreviewButton
        '
        Me.PreviewButton.Location = New System.Drawing.Point(109, 117)
        Me.PreviewButton.Name = "PreviewButton"
        Me.PreviewButton.Size = New System.Drawing.Size(82, 27)
        Me.PreviewButton.TabIndex = 48
        Me.PreviewButton.Text = "Preview"
        Me.PreviewButton.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.NudgeToOriginButton)
        Me.GroupBox3.Controls.Add(Me.CenterOnOriginButton)
        Me.GroupBox3.Controls.Add(Me.NudgeLeftDownButton)
        Me.GroupBox3.Controls.Add(Me.NudgeRightDownButton)
        Me.GroupBox3.Controls.Add(Me.NudgeLeftUpButton)
        Me.GroupBox3.Controls.Add(Me.NudgeRightUpButton)
        Me.GroupBox3.Controls.Add(Me.NudgeLeftButton)
        Me.GroupBox3.Controls.Add(Me.NudgeRightButton)
        Me.GroupBox3.Controls.Add(Me.NudgeDownButton)
        Me.GroupBox3.Controls.Add(Me.NudgeUpButton)
        Me.GroupBox3.Controls.Add(Me.YNudgeTextBox)
        Me.GroupBox3.Controls.Add(Me.YNudgeLabel)
        Me.GroupBox3.Controls.Add(Me.XNudgeTextBox)
        Me.GroupBox3.Controls.Add(Me.XNudgeLabel)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 168)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(215, 189)
        Me.GroupBox3.TabIndex = 55
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Nudge"
        '
        'CenterOnOriginButton
        '
        Me.CenterOnOriginButton.BackgroundImage = CType(resources.GetObject("CenterOnOriginButton.BackgroundImage"), System.Drawing.Image)
        Me.CenterOnOriginButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CenterOnOriginButton.Location = New System.Drawing.Point(91, 108)
        Me.CenterOnOriginButton.Name = "CenterOnOriginButton"
        Me.CenterOnOriginButton.Size = New System.Drawing.Size(34, 34)
        Me.CenterOnOriginButton.TabIndex = 63
        Me.CenterOnOriginButton.UseVisualStyleBackColor = True
        '
        'NudgeLeftDownButton
        '
        Me.NudgeLeftDownButton.BackgroundImage = CType(resources.GetObject("NudgeLeftDownButton.BackgroundImage"), System.Drawing.Image)
        Me.NudgeLeftDownButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.NudgeLeftDownButton.Location = New System.Drawing.Point(51, 144)
        Me.NudgeLeftDownButton.Name = "NudgeLeftDownButton"
        Me.NudgeLeftDownButton.Size = New System.Drawing.Size(34, 34)
        Me.NudgeLeftDownButton.TabIndex = 62
        Me.NudgeLeftDownButton.UseVisualStyleBackColor = True
        '
        'NudgeRightDownButton
        '
        Me.NudgeRightDownButton.BackgroundImage = CType(resources.GetObject("NudgeRightDownButton.BackgroundImage"), System.Drawing.Image)
        Me.NudgeRightDownButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.NudgeRightDownButton.Location = New System.Drawing.Point(129, 144)
        Me.NudgeRightDownButton.Name = "NudgeRightDownButton"
        Me.NudgeRightDownButton.Size = New System.Drawing.Size(34, 34)
        Me.NudgeRightDownButton.TabIndex = 61
        Me.NudgeRightDownButton.UseVisualStyleBackColor = True
        '
        'NudgeLeftUpButton
        '
        Me.NudgeLeftUpButton.BackgroundImage = CType(resources.GetObject("NudgeLeftUpButton.BackgroundImage"), System.Drawing.Image)
        Me.NudgeLeftUpButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.NudgeLeftUpButton.Location = New System.Drawing.Point(51, 72)
        Me.NudgeLeftUpButton.Name = "NudgeLeftUpButton"
        Me.NudgeLeftUpButton.Size = New System.Drawing.Size(34, 34)
        Me.NudgeLeftUpButton.TabIndex = 60
        Me.NudgeLeftUpButton.UseVisualStyleBackColor = True
        '
        'NudgeRightUpButton
        '
        Me.NudgeRightUpButton.BackgroundImage = CType(resources.GetObject("NudgeRightUpButton.BackgroundImage"), System.Drawing.Image)
        Me.NudgeRightUpButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.NudgeRightUpButton.Location = New System.Drawing.Point(129, 72)
        Me.NudgeRightUpButton.Name = "NudgeRightUpButton"
        Me.NudgeRightUpButton.Size = New System.Drawing.Size(34, 34)
        Me.NudgeRightUpButton.TabIndex = 59
        Me.NudgeRightUpButton.UseVisualStyleBackColor = True
        '
        'NudgeLeftButton
        '
        Me.NudgeLeftButton.BackgroundImage = CType(resources.GetObject("NudgeLeftButton.BackgroundImage"), System.Drawing.Image)
        Me.NudgeLeftButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.NudgeLeftButton.Location = New System.Drawing.Point(51, 108)
        Me.NudgeLeftButton.Name = "NudgeLeftButton"
        Me.NudgeLeftButton.Size = New System.Drawing.Size(34, 34)
        Me.NudgeLeftButton.TabIndex = 58
        Me.NudgeLeftButton.UseVisualStyleBackColor = True
        '
        'NudgeRightButton
        '
        Me.NudgeRightButton.BackgroundImage = CType(resources.GetObject("NudgeRightButton.BackgroundImage"), System.Drawing.Image)
        Me.NudgeRightButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.NudgeRightButton.Location = New System.Drawing.Point(129, 108)
        Me.NudgeRightButton.Name = "NudgeRightButton"
        Me.NudgeRightButton.Size = New System.Drawing.Size(34, 34)
        Me.NudgeRightButton.TabIndex = 57
        Me.NudgeRightButton.UseVisualStyleBackColor = True
        '
        'NudgeDownButton
        '
        Me.NudgeDownButton.BackgroundImage = CType(resources.GetObject("NudgeDownButton.BackgroundImage"), System.Drawing.Image)
        Me.NudgeDownButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.NudgeDownButton.Location = New System.Drawing.Point(90, 144)
        Me.NudgeDownButton.Name = "NudgeDownButton"
        Me.NudgeDownButton.Size = New System.Drawing.Size(34, 34)
        Me.NudgeDownButton.TabIndex = 56
        Me.NudgeDownButton.UseVisualStyleBackColor = True
        '
        'NudgeUpButton
        '
        Me.NudgeUpButton.BackgroundImage = CType(resources.GetObject("NudgeUpButton.BackgroundImage"), System.Drawing.Image)
        Me.NudgeUpButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.NudgeUpButton.Location = New System.Drawing.Point(90, 72)
        Me.NudgeUpButton.Name = "NudgeUpButton"
        Me.NudgeUpButton.Size = New System.Drawing.Size(34, 34)
        Me.NudgeUpButton.TabIndex = 55
        Me.NudgeUpButton.UseVisualStyleBackColor = True
        '
        'YNudgeTextBox
        '
        Me.YNudgeTextBox.Location = New System.Drawing.Point(111, 44)
        Me.YNudgeTextBox.Name = "YNudgeTextBox"
        Me.YNudgeTextBox.Size = New System.Drawing.Size(80, 20)
        Me.YNudgeTextBox.TabIndex = 6
        '
        'YNudgeLabel
        '
        Me.YNudgeLabel.AutoSize = True
        Me.YNudgeLabel.Location = New System.Drawing.Point(12, 47)
        Me.YNudgeLabel.Name = "YNudgeLabel"
        Me.YNudgeLabel.Size = New System.Drawing.Size(59, 13)
        Me.YNudgeLabel.TabIndex = 25
        Me.YNudgeLabel.Text = "Y Distance"
        '
        'XNudgeTextBox
        '
        Me.XNudgeTextBox.Location = New System.Drawing.Point(111, 19)
        Me.XNudgeTextBox.Name = "XNudgeTextBox"
        Me.XNudgeTextBox.Size = New System.Drawing.Size(80, 20)
        Me.XNudgeTextBox.TabIndex = 3
        '
        'XNudgeLabel
        '
        Me.XNudgeLabel.AutoSize = True
        Me.XNudgeLabel.Location = New System.Drawing.Point(12, 22)
        Me.XNudgeLabel.Name = "XNudgeLabel"
        Me.XNudgeLabel.Size = New System.Drawing.Size(59, 13)
        Me.XNudgeLabel.TabIndex = 25
        Me.XNudgeLabel.Text = "X Distance"
        '
        'PanLeftButton
        '
        Me.PanLeftButton.BackgroundImage = CType(resources.GetObject("PanLeftButton.BackgroundImage"), System.Drawing.Image)
        Me.PanLeftButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PanLeftButton.Location = New System.Drawing.Point(21, 402)
        Me.PanLeftButton.Name = "PanLeftButton"
        Me.PanLeftButton.Size = New System.Drawing.Size(34, 34)
        Me.PanLeftButton.TabIndex = 54
        Me.PanLeftButton.UseVisualStyleBackColor = True
        '
        'PanRightButton
        '
        Me.PanRightButton.BackgroundImage = CType(resources.GetObject("PanRightButton.BackgroundImage"), System.Drawing.Image)
        Me.PanRightButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PanRightButton.Location = New System.Drawing.Point(99, 402)
        Me.PanRightButton.Name = "PanRightButton"
        Me.PanRightButton.Size = New System.Drawing.Size(34, 34)
        Me.PanRightButton.TabIndex = 53
        Me.PanRightButton.UseVisualStyleBackColor = True
        '
        'PanDownButton
        '
        Me.PanDownButton.BackgroundImage = CType(resources.GetObject("PanDownButton.BackgroundImage"), System.Drawing.Image)
        Me.PanDownButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PanDownButton.Location = New System.Drawing.Point(60, 422)
        Me.PanDownButton.Name = "PanDownButton"
        Me.PanDownButton.Size = New System.Drawing.Size(34, 34)
        Me.PanDownButton.TabIndex = 52
        Me.PanDownButton.UseVisualStyleBackColor = True
        '
        'PanUpButton
        '
        Me.PanUpButton.BackgroundImage = CType(resources.GetObject("PanUpButton.BackgroundImage"), System.Drawing.Image)
        Me.PanUpButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PanUpButton.Location = New System.Drawing.Point(60, 382)
        Me.PanUpButton.Name = "PanUpButton"
        Me.PanUpButton.Size = New System.Drawing.Size(34, 34)
        Me.PanUpButton.TabIndex = 51
        Me.PanUpButton.UseVisualStyleBackColor = True
        '
        'ZoomOutButton
        '
        Me.ZoomOutButton.BackgroundImage = CType(resources.GetObject("ZoomOutButton.BackgroundImage"), System.Drawing.Image)
        Me.ZoomOutButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ZoomOutButton.Location = New System.Drawing.Point(143, 402)
        Me.ZoomOutButton.Name = "ZoomOutButton"
        Me.ZoomOutButton.Size = New System.Drawing.Size(34, 34)
        Me.ZoomOutButton.TabIndex = 50
        Me.ZoomOutButton.UseVisualStyleBackColor = True
        '
        'ZoomInButton
        '
        Me.ZoomInButton.BackgroundImage = CType(resources.GetObject("ZoomInButton.BackgroundImage"), System.Drawing.Image)
        Me.ZoomInButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ZoomInButton.Location = New System.Drawing.Point(181, 402)
        Me.ZoomInButton.Name = "ZoomInButton"
        Me.ZoomInButton.Size = New System.Drawing.Size(34, 34)
        Me.ZoomInButton.TabIndex = 49
        Me.ZoomInButton.UseVisualStyleBackColor = True
        '
        'OKButton
        '
        Me.OKButton.Location = New System.Drawing.Point(121, 363)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(82, 27)
        Me.OKButton.TabIndex = 47
        Me.OKButton.Text = "OK"
        Me.OKButton.UseVisualStyleBackColor = True
        '
        'NudgeToOriginButton
        '
        Me.NudgeToOriginButton.BackgroundImage = CType(resources.GetObject("NudgeToOriginButton.BackgroundImage"), System.Drawing.Image)
        Me.NudgeToOriginButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.NudgeToOriginButton.Location = New System.Drawing.Point(9, 108)
        Me.NudgeToOriginButton.Name = "NudgeToOriginButton"
        Me.NudgeToOriginButton.Size = New System.Drawing.Size(34, 34)
        Me.NudgeToOriginButton.TabIndex = 64
        Me.NudgeToOriginButton.UseVisualStyleBackColor = True
        '
        'MoveByDimensionForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(240, 462)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.PanLeftButton)
        Me.Controls.Add(Me.PanRightButton)
        Me.Controls.Add(Me.PanDownButton)
        Me.Controls.Add(Me.PanUpButton)
        Me.Controls.Add(Me.ZoomOutButton)
        Me.Controls.Add(Me.ZoomInButton)
        Me.Controls.Add(Me.OKButton)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "MoveByDimensionForm"
        Me.Text = "Move By Dimension"
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GraphicXTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GraphicYTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents YNudgeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents YNudgeLabel As System.Windows.Forms.Label
    Friend WithEvents XNudgeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents XNudgeLabel As System.Windows.Forms.Label
    Friend WithEvents PanLeftButton As System.Windows.Forms.Button
    Friend WithEvents PanRightButton As System.Windows.Forms.Button
    Friend WithEvents PanDownButton As System.Windows.Forms.Button
    Friend WithEvents PanUpButton As System.Windows.Forms.Button
    Friend WithEvents ZoomOutButton As System.Windows.Forms.Button
    Friend WithEvents ZoomInButton As System.Windows.Forms.Button
    Friend WithEvents PreviewButton As System.Windows.Forms.Button
    Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents NewXTextBox As System.Windows.Forms.TextBox
    Friend WithEvents XLabel As System.Windows.Forms.Label
    Friend WithEvents NewYTextBox As System.Windows.Forms.TextBox
    Friend WithEvents YLabel As System.Windows.Forms.Label
    Friend WithEvents NudgeLeftDownButton As System.Windows.Forms.Button
    Friend WithEvents NudgeRightDownButton As System.Windows.Forms.Button
    Friend WithEvents NudgeLeftUpButton As System.Windows.Forms.Button
    Friend WithEvents NudgeRightUpButton As System.Windows.Forms.Button
    Friend WithEvents NudgeLeftButton As System.Windows.Forms.Button
    Friend WithEvents NudgeRightButton As System.Windows.Forms.Button
    Friend WithEvents NudgeDownButton As System.Windows.Forms.Button
    Friend WithEvents NudgeUpButton As System.Windows.Forms.Button
    Friend WithEvents CenterOnOriginButton As System.Windows.Forms.Button
    Friend WithEvents NudgeToOriginButton As System.Windows.Forms.Button
End Class
