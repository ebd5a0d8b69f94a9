''' <summary>
''' Checks program start and close. StartProgram reads the defaults and makes the shared
''' FillPatterns folder, and EndProgram writes the settings file that GetDefaultsData reads back. An
''' unreadable settings file is read without throwing and is replaced on closing, and the welcome
''' screen reports the licence state. The tests share static state (StartUp's form and AppSettings,
''' and Security's licence mode and date), so tests that change it set it back or replace it before
''' reading.
''' </summary>
Public Class StartUpTests

    <Fact>
    Public Sub StartReadsDefaultsAndMakesTheSpecialFolders()
        StartProgram()
        Assert.Equal(65, Misc.ThreadColors.Count)
        Assert.True(StartUp.MyTopForm.GridLinesMenu.Checked)
        Assert.False(StartUp.MyTopForm.RulerMenu.Checked)
        Assert.True(Directory.Exists(Path.Combine(StartUp.CommonApplicationDataFolderLocation, "FillPatterns")))
    End Sub

    <Fact>
    Public Sub ClosingWritesSettingsThatTheNextStartReadsBack()
        StartProgram()
        Dim SettingsFile = Path.Combine(StartUp.CommonApplicationDataFolderLocation, StartUp.DefaultsFileName)
        StartUp.MyTopForm.RulerMenu.Checked = True
        ' The ruler menu state and this text are written on closing and read back into the menu
        ' and Defaults.RotationAngle.
        StartUp.MyTopForm.RotateAngleTextBox.Text = "45"
        StartUp.EndProgram()
        Assert.True(File.Exists(SettingsFile))

        ' The menu is cleared here, so a checked menu afterwards can only have come from the file.
        StartUp.MyTopForm.RulerMenu.Checked = False
        ' A new settings object ensures the values checked next come from the file, not from
        ' memory.
        StartUp.AppSettings = New ApplicationSettings()
        StartUp.GetDefaultsData(SettingsFile)
        Assert.True(StartUp.MyTopForm.RulerMenu.Checked)
        Assert.Equal(45.0, StartUp.AppSettings.Defaults.RotationAngle)
        StartUp.MyTopForm.RulerMenu.Checked = False
    End Sub

    <Fact>
    Public Sub AnUnreadableSettingsFileIsReplacedOnClosing()
        StartProgram()
        Dim SettingsFile = Path.Combine(StartUp.CommonApplicationDataFolderLocation, StartUp.DefaultsFileName)
        Dim Garbage(299) As Byte
        ' Seed 1 gives the same bytes on each run.
        Call New Random(1).NextBytes(Garbage)
        File.WriteAllBytes(SettingsFile, Garbage)
        StartUp.GetDefaultsData(SettingsFile)
        ' Closing shows a message when the file is still open, so the test first opens it as closing does.
        File.Open(SettingsFile, FileMode.Create, FileAccess.Write).Close()
        StartUp.EndProgram()
        Using FS As New FileStream(SettingsFile, FileMode.Open)
            ' After closing, the file again holds a binary-serialized ApplicationSettings.
            Assert.IsType(Of ApplicationSettings)(New Runtime.Serialization.Formatters.Binary.BinaryFormatter().Deserialize(FS))
        End Using
    End Sub

    <Fact>
    Public Sub WithNoKeyStoredTheLicenceIsRefusedAndTheKeyCanBeEntered()
        Dim Mode = Security.CheckLicense("", "")
        Assert.Equal(CInt(LicenseModes.PurchasedUnlicenced), Mode)
        Assert.Equal(CInt(LicenseModes.EmailOrKeyNotEnteredCorrectly), Security.CheckLicense("someone@example.org", "not a key"))
        Security.LicenseMode = Mode
        Using Welcome As New WelcomeScreen
            Welcome.Show()
            Assert.True(Welcome.EnterLicenseKeyButton.Visible)
            Assert.Contains("not licensed", Welcome.WelcomeMessageLabel.Text)
        End Using
    End Sub

    <Fact>
    Public Sub EveryLicenceMessageFitsTheWelcomeScreen()
        ' Mode and date are shared static state, so they are saved here and restored at the end.
        Dim Mode = Security.LicenseMode, Dated = Security.LicensedDate
        Using Welcome As New WelcomeScreen
            Welcome.Show()
            Security.LicensedDate = "2026-01-01"
            For Each M As Integer In [Enum].GetValues(GetType(LicenseModes))
                Security.LicenseMode = M
                Welcome.UpdateLicenseScreen()
                ' For each LicenseModes value, the label's right edge must lie within the form's
                ' client width.
                Assert.InRange(Welcome.WelcomeMessageLabel.Right, 0, Welcome.ClientSize.Width)
            Next
        End Using
        Security.LicenseMode = Mode : Security.LicensedDate = Dated
    End Sub

End Class
