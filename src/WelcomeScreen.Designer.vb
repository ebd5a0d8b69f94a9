<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WelcomeScreen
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WelcomeScreen))
        Me.SubscribeToYouTubeChannelButton = New System.Windows.Forms.Button()
        Me.RegisterAtQuadaFenWebsiteButton = New System.Windows.Forms.Button()
        Me.LikeOnFacebookButton = New System.Windows.Forms.Button()
        Me.OKButton = New System.Windows.Forms.Button()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.WelcomeMessageLabel = New System.Windows.Forms.Label()
        Me.FollowOnTwitterButton = New System.Windows.Forms.Button()
        Me.EnterLicenseKeyButton = New System.Windows.Forms.Button()
        Me.RequestTrailLicenseButton = New System.Windows.Forms.Button()
        Me.CheckForUpdatesButton = New System.Windows.Forms.Button()
        Me.BuyQuadaFenButton = New System.Windows.Forms.Button()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SubscribeToYouTubeChannelButton
        '
        Me.SubscribeToYouTubeChannelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SubscribeToYouTubeChannelButton.BackgroundImage = CType(resources.GetObject("SubscribeToYouTubeChannelButton.BackgroundImage"), System.Drawing.Image)
        Me.SubscribeToYouTubeChannelButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.SubscribeToYouTubeChannelButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SubscribeToYouTubeChannelButton.Location = New System.Drawing.Point(61, 383)
        Me.SubscribeToYouTubeChannelButton.Name = "SubscribeToYouTubeChannelButton"
        Me.SubscribeToYouTubeChannelButton.Size = New System.Drawing.Size(65, 65)
        Me.SubscribeToYouTubeChannelButton.TabIndex = 1
        Me.SubscribeToYouTubeChannelButton.UseVisualStyleBackColor = True
        '
        'RegisterAtQuadaFenWebsiteButton
        '
        Me.RegisterAtQuadaFenWebsiteButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RegisterAtQuadaFenWebsiteButton.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.RegisterAtQuadaFenWebsiteButton.BackgroundImage = CType(resources.GetObject("RegisterAtQuadaFenWebsiteButton.BackgroundImage"), System.Drawing.Image)
        Me.RegisterAtQuadaFenWebsiteButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.RegisterAtQuadaFenWebsiteButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RegisterAtQuadaFenWebsiteButton.Location = New System.Drawing.Point(391, 383)
        Me.RegisterAtQuadaFenWebsiteButton.Name = "RegisterAtQuadaFenWebsiteButton"
        Me.RegisterAtQuadaFenWebsiteButton.Size = New System.Drawing.Size(65, 65)
        Me.RegisterAtQuadaFenWebsiteButton.TabIndex = 2
        Me.RegisterAtQuadaFenWebsiteButton.UseVisualStyleBackColor = False
        '
        'LikeOnFacebookButton
        '
        Me.LikeOnFacebookButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LikeOnFacebookButton.BackgroundImage = CType(resources.GetObject("LikeOnFacebookButton.BackgroundImage"), System.Drawing.Image)
        Me.LikeOnFacebookButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.LikeOnFacebookButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LikeOnFacebookButton.Location = New System.Drawing.Point(171, 383)
        Me.LikeOnFacebookButton.Name = "LikeOnFacebookButton"
        Me.LikeOnFacebookButton.Size = New System.Drawing.Size(65, 65)
        Me.LikeOnFacebookButton.TabIndex = 3
        Me.LikeOnFacebookButton.UseVisualStyleBackColor = True
        '
        'OKButton
        '
        Me.OKButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.OKButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OKButton.Location = New System.Drawing.Point(173, 521)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(173, 40)
        Me.OKButton.TabIndex = 4
        Me.OKButton.Text = "OK"
        Me.OKButton.UseVisualStyleBackColor = True
        '
        'PictureBox3
        '
        Me.PictureBox3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PictureBox3.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox3.BackgroundImage = CType(resources.GetObject("PictureBox3.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox3.Location = New System.Drawing.Point(12, 475)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(102, 97)
        Me.PictureBox3.TabIndex = 8
        Me.PictureBox3.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.BackgroundImage = CType(resources.GetObject("PictureBox1.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox1.Location = New System.Drawing.Point(402, 475)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(102, 97)
        Me.PictureBox1.TabIndex = 9
        Me.PictureBox1.TabStop = False
        '
        'WelcomeMessageLabel
        '
        Me.WelcomeMessageLabel.AutoSize = True
        Me.WelcomeMessageLabel.BackColor = System.Drawing.Color.Transparent
        Me.WelcomeMessageLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WelcomeMessageLabel.Location = New System.Drawing.Point(55, 26)
        Me.WelcomeMessageLabel.Name = "WelcomeMessageLabel"
        Me.WelcomeMessageLabel.Size = New System.Drawing.Size(40, 16)
        Me.WelcomeMessageLabel.TabIndex = 10
        Me.WelcomeMessageLabel.Text = "xxxx"
        '
        'FollowOnTwitterButton
        '
        Me.FollowOnTwitterButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FollowOnTwitterButton.BackgroundImage = CType(resources.GetObject("FollowOnTwitterButton.BackgroundImage"), System.Drawing.Image)
        Me.FollowOnTwitterButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.FollowOnTwitterButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FollowOnTwitterButton.Location = New System.Drawing.Point(281, 383)
        Me.FollowOnTwitterButton.Name = "FollowOnTwitterButton"
        Me.FollowOnTwitterButton.Size = New System.Drawing.Size(65, 65)
        Me.FollowOnTwitterButton.TabIndex = 11
        Me.FollowOnTwitterButton.UseVisualStyleBackColor = True
        '
        'EnterLicenseKeyButton
        '
        Me.EnterLicenseKeyButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.EnterLicenseKeyButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EnterLicenseKeyButton.Location = New System.Drawing.Point(172, 417)
        Me.EnterLicenseKeyButton.Name = "EnterLicenseKeyButton"
        Me.EnterLicenseKeyButton.Size = New System.Drawing.Size(173, 40)
        Me.EnterLicenseKeyButton.TabIndex = 12
        Me.EnterLicenseKeyButton.Text = "Enter License Key"
        Me.EnterLicenseKeyButton.UseVisualStyleBackColor = True
        Me.EnterLicenseKeyButton.Visible = False
        '
        'RequestTrailLicenseButton
        '
        Me.RequestTrailLicenseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RequestTrailLicenseButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RequestTrailLicenseButton.Location = New System.Drawing.Point(173, 371)
        Me.RequestTrailLicenseButton.Name = "RequestTrailLicenseButton"
        Me.RequestTrailLicenseButton.Size = New System.Drawing.Size(173, 40)
        Me.RequestTrailLicenseButton.TabIndex = 13
        Me.RequestTrailLicenseButton.Text = "Request Trial License"
        Me.RequestTrailLicenseButton.UseVisualStyleBackColor = True
        Me.RequestTrailLicenseButton.Visible = False
        '
        'CheckForUpdatesButton
        '
        Me.CheckForUpdatesButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CheckForUpdatesButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckForUpdatesButton.Location = New System.Drawing.Point(173, 475)
        Me.CheckForUpdatesButton.Name = "CheckForUpdatesButton"
        Me.CheckForUpdatesButton.Size = New System.Drawing.Size(173, 40)
        Me.CheckForUpdatesButton.TabIndex = 14
        Me.CheckForUpdatesButton.Text = "Check For Updates"
        Me.CheckForUpdatesButton.UseVisualStyleBackColor = True
        '
        'BuyQuadaFenButton
        '
        Me.BuyQuadaFenButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BuyQuadaFenButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BuyQuadaFenButton.Location = New System.Drawing.Point(173, 475)
        Me.BuyQuadaFenButton.Name = "BuyQuadaFenButton"
        Me.BuyQuadaFenButton.Size = New System.Drawing.Size(173, 40)
        Me.BuyQuadaFenButton.TabIndex = 15
        Me.BuyQuadaFenButton.Text = "Buy QuadaFen"
        Me.BuyQuadaFenButton.UseVisualStyleBackColor = True
        '
        'WelcomeScreen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(521, 584)
        Me.ControlBox = False
        Me.Controls.Add(Me.BuyQuadaFenButton)
        Me.Controls.Add(Me.CheckForUpdatesButton)
        Me.Controls.Add(Me.RequestTrailLicenseButton)
        Me.Controls.Add(Me.EnterLicenseKeyButton)
        Me.Controls.Add(Me.FollowOnTwitterButton)
        Me.Controls.Add(Me.WelcomeMessageLabel)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.LikeOnFacebookButton)
        Me.Controls.Add(Me.RegisterAtQuadaFenWebsiteButton)
        Me.Controls.Add(Me.SubscribeToYouTubeChannelButton)
        Me.Controls.Add(Me.PictureBox3)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "WelcomeScreen"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents SubscribeToYouTubeChannelButton As Button
    Friend WithEvents RegisterAtQuadaFenWebsiteButton As Button
    Friend WithEvents LikeOnFacebookButton As Button
    Friend WithEvents OKButton As Button
    Friend WithEvents PictureBox3 As PictureBox
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents WelcomeMessageLabel As Label
    Friend WithEvents FollowOnTwitterButton As Button
    Friend WithEvents EnterLicenseKeyButton As Button
    Friend WithEvents RequestTrailLicenseButton As Button
    Friend WithEvents CheckForUpdatesButton As Button
    Friend WithEvents BuyQuadaFenButton As Button
End Class
