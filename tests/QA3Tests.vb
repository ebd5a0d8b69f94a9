' QA across issues 2 and 9: the welcome screen's licence messages.
Public Class QA3Tests

    <Fact>
    Public Sub EveryLicenceMessageFitsTheWelcomeScreen()
        Dim Mode = Security.LicenseMode, Dated = Security.LicensedDate
        Using Welcome As New WelcomeScreen
            Welcome.Show()
            Security.LicensedDate = "2026-01-01"
            For Each M As Integer In [Enum].GetValues(GetType(LicenseModes))
                Security.LicenseMode = M
                Welcome.UpdateLicenseScreen()
                Assert.InRange(Welcome.WelcomeMessageLabel.Right, 0, Welcome.ClientSize.Width)
            Next
        End Using
        Security.LicenseMode = Mode : Security.LicensedDate = Dated
    End Sub

End Class
