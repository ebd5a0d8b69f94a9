''' <summary>
''' Opened from the welcome screen's Enter License Key button. OK stores what was typed, checks it
''' and redraws the welcome screen with the resulting licence state; Cancel changes nothing.
''' </summary>
Public Class LicenseKeyForm

    Private Sub LicenseKeyForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The welcome screen has already read the stored details into these.
        EmailAddressTextBox.Text = StartUp.EmailAddress
        LicenseKeyTextBox.Text = StartUp.LicenseKey
    End Sub

    Private Sub OKButton_Click(sender As Object, e As EventArgs) Handles OKButton.Click
        StartUp.EmailAddress = EmailAddressTextBox.Text
        StartUp.LicenseKey = LicenseKeyTextBox.Text
        ' Stored whether or not the check accepts it, so the next start checks the same details.
        WriteRegistryKey(StartUp.EmailAddress, StartUp.LicenseKey)
        LicenseMode = CheckLicense(StartUp.EmailAddress, StartUp.LicenseKey)
        MyWelcomeScreen.UpdateLicenseScreen()
        Me.Close()
    End Sub

End Class
