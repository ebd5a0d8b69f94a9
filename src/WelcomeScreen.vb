''' <summary>
''' Shows the user's license status as a message and a matching set of buttons, and opens vendor web
''' pages or the key entry dialog on request. On load the stored email address and license key are
''' read, checked, and the result is kept in LicenseMode, which both UpdateLicenseScreen and
''' EnableDisableButtons read. UpdateLicenseScreen picks the message text and form height for that
''' mode and then hands the same mode to EnableDisableButtons, which sets which buttons are visible.
''' The order read, check, update matters, because each step uses the value the step before it
''' stored.
''' </summary>
Public Class WelcomeScreen

    Private Sub OKButton_Click(sender As Object, e As EventArgs) Handles OKButton.Click
        ' Only closes this form; the license state it showed is not saved or changed here.
        Me.Close()
    End Sub

    Private Sub RegisterAtQuadaFenWebsiteButton_Click(sender As Object, e As EventArgs) Handles RegisterAtQuadaFenWebsiteButton.Click
        ' Each link button passes a fixed address to Process.Start, which hands it to the system's
        ' default handler for web addresses, normally the browser.
        Process.Start("https://www.stitchvendor.example")
    End Sub

    Private Sub LikeOnFacebookButton_Click(sender As Object, e As EventArgs) Handles LikeOnFacebookButton.Click
        Process.Start("https://www.facebook.com/examplevendorpage")
    End Sub

    Private Sub SubscribeToYouTubeChannelButton_Click(sender As Object, e As EventArgs) Handles SubscribeToYouTubeChannelButton.Click
        Process.Start("https://www.youtube.com/channel/EXAMPLE_CHANNEL_ID")
    End Sub

    Private Sub FollowOnTwitterButton_Click(sender As Object, e As EventArgs) Handles FollowOnTwitterButton.Click
        Process.Start("https://twitter.com/examplevendorpage")
    End Sub

    Private Sub WelcomeScreen_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' ReadRegistryKey must run first, because CheckLicense is called with the same
        ' EmailAddress and LicenseKey values right after it.
        ReadRegistryKey(EmailAddress, LicenseKey)
        ' LicenseMode is stored before UpdateLicenseScreen runs, since that method reads the
        ' shared field rather than taking a parameter.
        LicenseMode = CheckLicense(EmailAddress, LicenseKey)
        UpdateLicenseScreen()
    End Sub

    Sub UpdateLicenseScreen()
        ' Each known mode sets a resource message and a fixed form height in pixels, so the form
        ' grows for modes that show more buttons. For example, LicenseInvalid uses 600 and
        ' TrialExpired uses 350. A value matching no case leaves the text and height unchanged,
        ' but the buttons are still updated below.
        Select Case LicenseMode
            Case LicenseModes.EmailOrKeyNotEnteredCorrectly

                WelcomeMessageLabel.Text = My.Resources.EmailOrKeyNotEnteredCorrectly
                Me.Height = 350

            Case LicenseModes.LicenseInvalid

                WelcomeMessageLabel.Text = My.Resources.TrialUnlicensed
                Me.Height = 600

            Case LicenseModes.TrialLicensed

                ' Replace swaps every "XX" in the resource text for LicensedDate. For example, a
                ' text holding "XX" twice gets both replaced, and a text without "XX" is shown as
                ' it is.
                WelcomeMessageLabel.Text = Replace(My.Resources.TrialLicensed, "XX", LicensedDate)
                Me.Height = 550

            Case LicenseModes.TrialExpired

                WelcomeMessageLabel.Text = My.Resources.TrialExpired
                Me.Height = 350

            Case LicenseModes.PurchasedUnlicenced

                WelcomeMessageLabel.Text = My.Resources.PurchasedUnlicensed
                Me.Height = 500

            Case LicenseModes.PurchasedLicensed

                WelcomeMessageLabel.Text = Replace(My.Resources.PurchasedLicensed, "XX", LicensedDate)
                Me.Height = 550

            Case LicenseModes.UpgradePastDate

                Me.Height = 450
                WelcomeMessageLabel.Text = Replace(My.Resources.UpgradePastDate, "XX", LicensedDate)

        End Select

        ' Button visibility is set after the text, from the same LicenseMode, so the message and
        ' the buttons always describe one mode.
        EnableDisableButtons(LicenseMode)

    End Sub

    Private Sub EnterLicenseKeyButton_Click(sender As Object, e As EventArgs) Handles EnterLicenseKeyButton.Click
        ' ShowDialog is modal: this form takes no input until the key dialog closes.
        LicenseKeyForm.ShowDialog()
    End Sub

    Private Sub RequestTrailLicenseButton_Click(sender As Object, e As EventArgs) Handles RequestTrailLicenseButton.Click
        Process.Start("https://www.stitchvendor.example/trail-license-request/")
    End Sub

    ''' <summary>
    ''' State is compared against LicenseModes members. Every case sets all eight buttons
    ''' explicitly, so nothing shown by an earlier call carries over. Across the cases,
    ''' EnterLicenseKey appears only when no valid key is in place. The buy button appears for the
    ''' invalid and trial modes, and the social and register buttons only for the two licensed
    ''' modes. Check for updates appears only for PurchasedLicensed.
    ''' </summary>
    Sub EnableDisableButtons(State As Integer)

        Select Case State

            Case LicenseModes.EmailOrKeyNotEnteredCorrectly

                BuyQuadaFenButton.Visible = False
                CheckForUpdatesButton.Visible = False
                SubscribeToYouTubeChannelButton.Visible = False
                LikeOnFacebookButton.Visible = False
                FollowOnTwitterButton.Visible = False
                RegisterAtQuadaFenWebsiteButton.Visible = False
                RequestTrailLicenseButton.Visible = False
                EnterLicenseKeyButton.Visible = True

            Case LicenseModes.LicenseInvalid

                BuyQuadaFenButton.Visible = True
                CheckForUpdatesButton.Visible = False
                SubscribeToYouTubeChannelButton.Visible = False
                LikeOnFacebookButton.Visible = False
                FollowOnTwitterButton.Visible = False
                RegisterAtQuadaFenWebsiteButton.Visible = False
                RequestTrailLicenseButton.Visible = True
                EnterLicenseKeyButton.Visible = True

            Case LicenseModes.TrialExpired

                BuyQuadaFenButton.Visible = True
                CheckForUpdatesButton.Visible = False
                SubscribeToYouTubeChannelButton.Visible = False
                LikeOnFacebookButton.Visible = False
                FollowOnTwitterButton.Visible = False
                RegisterAtQuadaFenWebsiteButton.Visible = False
                RequestTrailLicenseButton.Visible = False
                EnterLicenseKeyButton.Visible = False

            Case LicenseModes.TrialLicensed

                BuyQuadaFenButton.Visible = True
                CheckForUpdatesButton.Visible = False
                SubscribeToYouTubeChannelButton.Visible = True
                LikeOnFacebookButton.Visible = True
                FollowOnTwitterButton.Visible = True
                RegisterAtQuadaFenWebsiteButton.Visible = True
                RequestTrailLicenseButton.Visible = False
                EnterLicenseKeyButton.Visible = False

            Case LicenseModes.PurchasedLicensed

                BuyQuadaFenButton.Visible = False
                CheckForUpdatesButton.Visible = True
                SubscribeToYouTubeChannelButton.Visible = True
                LikeOnFacebookButton.Visible = True
                FollowOnTwitterButton.Visible = True
                RegisterAtQuadaFenWebsiteButton.Visible = True
                RequestTrailLicenseButton.Visible = False
                EnterLicenseKeyButton.Visible = False

            Case LicenseModes.PurchasedUnlicenced

                BuyQuadaFenButton.Visible = False
                CheckForUpdatesButton.Visible = False
                SubscribeToYouTubeChannelButton.Visible = False
                LikeOnFacebookButton.Visible = False
                FollowOnTwitterButton.Visible = False
                RegisterAtQuadaFenWebsiteButton.Visible = False
                RequestTrailLicenseButton.Visible = False
                EnterLicenseKeyButton.Visible = True

            Case LicenseModes.UpgradePastDate

                ' UpgradePastDate hides all eight buttons. OKButton is set by no case, so the form
                ' can still be closed.
                BuyQuadaFenButton.Visible = False
                CheckForUpdatesButton.Visible = False
                SubscribeToYouTubeChannelButton.Visible = False
                LikeOnFacebookButton.Visible = False
                FollowOnTwitterButton.Visible = False
                RegisterAtQuadaFenWebsiteButton.Visible = False
                RequestTrailLicenseButton.Visible = False
                EnterLicenseKeyButton.Visible = False

        End Select


    End Sub

    Private Sub CheckForUpdatesButton_Click(sender As Object, e As EventArgs) Handles CheckForUpdatesButton.Click
        Process.Start("https://www.stitchvendor.example/updates/")
    End Sub

    Private Sub BuyQuadaFenButton_Click(sender As Object, e As EventArgs) Handles BuyQuadaFenButton.Click
        Process.Start("https://www.stitchvendor.example/shop")
    End Sub
End Class
