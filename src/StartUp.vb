Option Explicit On

Imports Microsoft.Win32
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports QuadaFen.HandStich.Properties

''' <summary>
''' Process-wide state plus startup and shutdown routines. Settings load from and save to a binary
''' file in the common application data folder, shipped pattern files are copied there, and licence
''' credentials are kept under HKCU.
''' </summary>
Module StartUp

    Public MyNewCurrentDocument As MyDocument
    Public OffScreenBitmap As Bitmap
    ''' <summary>
    ''' The settings file and all pattern folders live under this machine-wide folder. EndProgram
    ''' and SetUpSpecialFolders create it before writing to it.
    ''' </summary>
    Public CommonApplicationDataFolderLocation As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Zalvito\QuadaFen\Defaults"
    ''' <summary>
    ''' The installation folder, source of the shipped pattern files and of the fallback settings
    ''' file.
    ''' </summary>
    Public ApplicationDirectoryPath As String = My.Application.Info.DirectoryPath
    Public MyTopForm As TopForm
    ''' <summary>
    ''' The same name is used for the saved settings in the common folder and for the fallback copy
    ''' in the installation folder.
    ''' </summary>
    Public DefaultsFileName As String = "SettingsV2.hsd"
    ''' <summary>
    ''' Starts as a new instance, so its defaults stand when neither settings file can be read.
    ''' </summary>
    Public AppSettings As ApplicationSettings = New ApplicationSettings()
    Public MyWelcomeScreen As WelcomeScreen

    Public EmailAddress As String
    Public LicenseKey As String

    ''' <summary>
    ''' Loading the defaults writes into MyTopForm's controls, so MyTopForm must already be assigned
    ''' when Main runs.
    ''' </summary>
    Sub Main()
        BuildColorTable()

        GetDefaultsData(CommonApplicationDataFolderLocation & "\" & DefaultsFileName)
        SetUpSpecialFolders()
    End Sub

    ''' <summary>
    ''' The folder is created first because FileMode.Create in SaveDefaultsData does not create
    ''' missing directories.
    ''' </summary>
    Public Sub EndProgram()

        My.Computer.FileSystem.CreateDirectory(CommonApplicationDataFolderLocation)
        SaveDefaultsData(CommonApplicationDataFolderLocation & "\" & DefaultsFileName)

    End Sub

    ''' <summary>
    ''' Creates the three pattern folders and copies the shipped files from matching installation
    ''' subfolders, overwriting same-named files. Shipped patterns are therefore restored on each
    ''' start, while files with other names are kept. Each source subfolder must exist, because
    ''' GetFiles throws on a missing folder and nothing here catches it.
    ''' </summary>
    Public Sub SetUpSpecialFolders()
        My.Computer.FileSystem.CreateDirectory(CommonApplicationDataFolderLocation)

        My.Computer.FileSystem.CreateDirectory(CommonApplicationDataFolderLocation & "\FillPatterns")
        My.Computer.FileSystem.CreateDirectory(CommonApplicationDataFolderLocation & "\Lettering")
        My.Computer.FileSystem.CreateDirectory(CommonApplicationDataFolderLocation & "\StitchPatterns")
        Dim FileInfoArray = My.Computer.FileSystem.GetDirectoryInfo(ApplicationDirectoryPath & "\FillPatterns").GetFiles("*.filpat")
        For I = 0 To FileInfoArray.Count - 1
            My.Computer.FileSystem.CopyFile(ApplicationDirectoryPath & "\FillPatterns\" & FileInfoArray(I).Name, CommonApplicationDataFolderLocation & "\FillPatterns\" & FileInfoArray(I).Name, True)
        Next
        ' FillPatterns holds two kinds of file, so the folder is scanned once per extension.
        FileInfoArray = My.Computer.FileSystem.GetDirectoryInfo(ApplicationDirectoryPath & "\FillPatterns").GetFiles("*.filgrd")
        For I = 0 To FileInfoArray.Count - 1
            My.Computer.FileSystem.CopyFile(ApplicationDirectoryPath & "\FillPatterns\" & FileInfoArray(I).Name, CommonApplicationDataFolderLocation & "\FillPatterns\" & FileInfoArray(I).Name, True)
        Next


        FileInfoArray = My.Computer.FileSystem.GetDirectoryInfo(ApplicationDirectoryPath & "\Lettering").GetFiles("*.ewlet")
        For I = 0 To FileInfoArray.Count - 1
            My.Computer.FileSystem.CopyFile(ApplicationDirectoryPath & "\Lettering\" & FileInfoArray(I).Name, CommonApplicationDataFolderLocation & "\Lettering\" & FileInfoArray(I).Name, True)
        Next

        FileInfoArray = My.Computer.FileSystem.GetDirectoryInfo(ApplicationDirectoryPath & "\StitchPatterns").GetFiles("*.stipat")
        For I = 0 To FileInfoArray.Count - 1
            My.Computer.FileSystem.CopyFile(ApplicationDirectoryPath & "\StitchPatterns\" & FileInfoArray(I).Name, CommonApplicationDataFolderLocation & "\StitchPatterns\" & FileInfoArray(I).Name, True)
        Next
    End Sub

    ''' <summary>
    ''' Installs files from one flat folder and sorts them by extension: .filpat to FillPatterns,
    ''' .ewlet to Lettering and .stipat to StitchPatterns. Other extensions are left behind, and
    ''' same-named targets are overwritten.
    ''' </summary>
    Public Sub CopyFillLetteringStitchPatternsToCommonApplicationDataFolderLocation(FilesToInstallDirectoryPath As String)
        My.Computer.FileSystem.CreateDirectory(CommonApplicationDataFolderLocation)

        My.Computer.FileSystem.CreateDirectory(CommonApplicationDataFolderLocation & "\FillPatterns")
        My.Computer.FileSystem.CreateDirectory(CommonApplicationDataFolderLocation & "\Lettering")
        My.Computer.FileSystem.CreateDirectory(CommonApplicationDataFolderLocation & "\StitchPatterns")
        Dim FileInfoArray = My.Computer.FileSystem.GetDirectoryInfo(FilesToInstallDirectoryPath).GetFiles("*.filpat")
        For I = 0 To FileInfoArray.Count - 1
            My.Computer.FileSystem.CopyFile(FilesToInstallDirectoryPath & "\" & FileInfoArray(I).Name, CommonApplicationDataFolderLocation & "\FillPatterns\" & FileInfoArray(I).Name, True)
        Next

        FileInfoArray = My.Computer.FileSystem.GetDirectoryInfo(FilesToInstallDirectoryPath).GetFiles("*.ewlet")
        For I = 0 To FileInfoArray.Count - 1
            My.Computer.FileSystem.CopyFile(FilesToInstallDirectoryPath & "\" & FileInfoArray(I).Name, CommonApplicationDataFolderLocation & "\Lettering\" & FileInfoArray(I).Name, True)
        Next
        FileInfoArray = My.Computer.FileSystem.GetDirectoryInfo(FilesToInstallDirectoryPath).GetFiles("*.stipat")
        For I = 0 To FileInfoArray.Count - 1
            My.Computer.FileSystem.CopyFile(FilesToInstallDirectoryPath & "\" & FileInfoArray(I).Name, CommonApplicationDataFolderLocation & "\StitchPatterns\" & FileInfoArray(I).Name, True)
        Next

    End Sub

    ''' <summary>
    ''' Copies the current menu ticks and text boxes into AppSettings.Defaults, then serializes the
    ''' whole of AppSettings. Any error, including a missing folder, is shown in a message box and
    ''' not rethrown.
    ''' </summary>
    Public Sub SaveDefaultsData(ByVal FileName As String)

        Try
            Dim objBinaryFormatter As BinaryFormatter = New BinaryFormatter
            Using objFileStream As FileStream = New FileStream(FileName, FileMode.Create, FileAccess.Write)
                ' Val always reads a period as the decimal separator and turns text with no
                ' leading number into 0. This matches the InvariantCulture text that
                ' GetDefaultsData writes back into these boxes.
                AppSettings.Defaults.ObjectScale = Val(MyTopForm.ScaleThisAmountTextBox.Text)
                AppSettings.Defaults.RotationAngle = Val(MyTopForm.RotateAngleTextBox.Text)
                AppSettings.Defaults.ShowStitchLine = MyTopForm.StichLinesMenu.Checked
                AppSettings.Defaults.ShowStitchLinePoints = MyTopForm.StichPointsMenu.Checked
                AppSettings.Defaults.ShowPathPoints = MyTopForm.PathPointsMenu.Checked
                AppSettings.Defaults.ShowAllCurveHandles = MyTopForm.ShowAllHandlesMenu.Checked
                AppSettings.Defaults.ShowConstructionLines = MyTopForm.ConstructionLinesMenu.Checked
                AppSettings.Defaults.ShowGridLines = MyTopForm.GridLinesMenu.Checked
                AppSettings.Defaults.ShowStitchStartStop = MyTopForm.StitchStartStopMenu.Checked
                AppSettings.Defaults.ShowHandleIDs = MyTopForm.HandleIDsMenu.Checked
                AppSettings.Defaults.ShowJumpLines = MyTopForm.JumpStichesMenu.Checked
                AppSettings.Defaults.AddEndPointsPercentage = MyTopForm.AddEndPointsTextBox.Text
                AppSettings.Defaults.ShowStitchGuideMarker = MyTopForm.StitchDistanceGuideMarkerMenu.Checked
                AppSettings.Defaults.SnapOn = MyTopForm.SnapToHoopMenu.Checked
                AppSettings.Defaults.Ruler = MyTopForm.RulerMenu.Checked
                objBinaryFormatter.Serialize(objFileStream, AppSettings)
            End Using
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Stores the credentials in an HKCU subkey ending in T for trial builds and R otherwise, so
    ''' trial and release keep separate values. The subkey is created when absent.
    ''' </summary>
    Public Sub WriteRegistryKey(ByVal EmailAddress As String, ByVal LicenseKey As String)
        Dim BaseKeyString As String
        If VersionIsTrialReleasedUpgrade = EWVersion.Trial Then
            BaseKeyString = "SOFTWARE\\ZalviTo\\QuadaFen\\T"
        Else
            BaseKeyString = "SOFTWARE\\ZalviTo\\QuadaFen\\R"
        End If

        Dim reg As Microsoft.Win32.RegistryKey
        reg = Registry.CurrentUser.OpenSubKey(BaseKeyString, True)
        If reg Is Nothing Then
            reg = Registry.CurrentUser.CreateSubKey(BaseKeyString)
        End If

        If Not (reg Is Nothing) Then
            reg.SetValue("EmailAddress", EmailAddress)
            reg.SetValue("LicenseKey", LicenseKey)
            reg.Close()
        End If
    End Sub

    ''' <summary>
    ''' Fills both ByRef arguments from the subkey that WriteRegistryKey uses, with empty strings
    ''' for missing values; the arguments stay unchanged if the subkey cannot be opened or created.
    ''' Empty values lead CheckLicense to TrialVersion or ReleaseVersion.
    ''' </summary>
    Public Sub ReadRegistryKey(ByRef EmailAddress As String, ByRef LicenseKey As String)
        ' For Registered Version used by CheckLicense(EmailAddress, LicenseKey) = 1
        Dim BaseKeyString As String
        If VersionIsTrialReleasedUpgrade = EWVersion.Trial Then
            BaseKeyString = "SOFTWARE\\ZalviTo\\QuadaFen\\T"
        Else
            BaseKeyString = "SOFTWARE\\ZalviTo\\QuadaFen\\R"
        End If

        Dim reg As Microsoft.Win32.RegistryKey
        reg = Registry.CurrentUser.OpenSubKey(BaseKeyString, True)
        If reg Is Nothing Then
            reg = Registry.CurrentUser.CreateSubKey(BaseKeyString)
        End If

        If Not (reg Is Nothing) Then
            EmailAddress = reg.GetValue("EmailAddress", "")
            LicenseKey = reg.GetValue("LicenseKey", "")
            reg.Close()
        End If
    End Sub

    ''' <summary>
    ''' Loads settings through DesignFileBinder and falls back to the installation-folder copy on
    ''' any failure. If that also fails, AppSettings keeps its previous value. The values are then
    ''' pushed into MyTopForm's menus and boxes, the reverse of SaveDefaultsData.
    ''' </summary>
    Public Sub GetDefaultsData(ByVal FileName As String)
        Dim objFileStream As FileStream = Nothing
        Try
            Dim objBinaryFormatter As BinaryFormatter = New BinaryFormatter
            objBinaryFormatter.Binder = New DesignFileBinder
            objFileStream = New FileStream(FileName, FileMode.Open, FileAccess.Read)
            AppSettings = DirectCast(objBinaryFormatter.Deserialize(objFileStream), ApplicationSettings)
            objFileStream.Close()

        Catch ex As Exception
            ' The stream is closed by hand because it is not in a Using block. It is still Nothing
            ' if the FileStream constructor itself threw.
            If objFileStream IsNot Nothing Then objFileStream.Close()
            GetDefaultsDataFromApplicationDirectory()
        End Try
        MyTopForm.ScaleThisAmountTextBox.Text = AppSettings.Defaults.ObjectScale.ToString(Globalization.CultureInfo.InvariantCulture)
        MyTopForm.RotateAngleTextBox.Text = AppSettings.Defaults.RotationAngle.ToString(Globalization.CultureInfo.InvariantCulture)
        MyTopForm.StichLinesMenu.Checked = AppSettings.Defaults.ShowStitchLine
        MyTopForm.StichPointsMenu.Checked = AppSettings.Defaults.ShowStitchLinePoints
        MyTopForm.PathPointsMenu.Checked = AppSettings.Defaults.ShowPathPoints
        MyTopForm.ShowAllHandlesMenu.Checked = AppSettings.Defaults.ShowAllCurveHandles
        MyTopForm.ConstructionLinesMenu.Checked = AppSettings.Defaults.ShowConstructionLines
        MyTopForm.GridLinesMenu.Checked = AppSettings.Defaults.ShowGridLines
        MyTopForm.StitchStartStopMenu.Checked = AppSettings.Defaults.ShowStitchStartStop
        MyTopForm.HandleIDsMenu.Checked = AppSettings.Defaults.ShowHandleIDs
        MyTopForm.JumpStichesMenu.Checked = AppSettings.Defaults.ShowJumpLines
        MyTopForm.AddEndPointsTextBox.Text = AppSettings.Defaults.AddEndPointsPercentage
        MyTopForm.StitchDistanceGuideMarkerMenu.Checked = AppSettings.Defaults.ShowStitchGuideMarker
        ' A zero distance counts as unset and is replaced in AppSettings itself, so the next save
        ' stores 900 and 200 rather than 0.
        If AppSettings.Defaults.Splitter1Distace = 0 Then
            AppSettings.Defaults.Splitter1Distace = 900
        End If

        If AppSettings.Defaults.Splitter2Distace = 0 Then
            AppSettings.Defaults.Splitter2Distace = 200
        End If

        MyTopForm.SnapToHoopMenu.Checked = AppSettings.Defaults.SnapOn
        MyTopForm.RulerMenu.Checked = AppSettings.Defaults.Ruler
        ' Engineering mode opens a new document, records its undo state, and marks it Saved. It
        ' then sets MyTypeOfStichLines from MyTypeOfStichLinesEngineeringMode through
        ' CopyBySerialization.
        If EngineeringMode Then
            MyTopForm.CreateNewDocument()
            MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
            MyNewCurrentDocument.DocumentStatus = "Saved"
            MyTypeOfStichLines = MyNewCurrentDocument.MyCanvasControl.CopyBySerialization(MyTypeOfStichLinesEngineeringMode)
            MyTopForm.EngineeringModeMenu.Visible = True

        End If
    End Sub

    ''' <summary>
    ''' Reads FileName straight into AppSettings. A read or cast failure is shown in a message box
    ''' and leaves AppSettings as it was.
    ''' </summary>
    Public Sub GetDefaultsData(ByVal FileName As String, ByVal SecondAttempt As Boolean)
        ' If SecondAttempt = True then this is the attempt to get defaults from the ApplicationDirectory
        ' On a first run there is no settings file yet, and the defaults already in AppSettings stand.
        If Not File.Exists(FileName) Then Exit Sub

        Try
            Dim objBinaryFormatter As BinaryFormatter = New BinaryFormatter
            objBinaryFormatter.Binder = New DesignFileBinder
            Using objFileStream As FileStream = New FileStream(FileName, FileMode.Open, FileAccess.Read)
                AppSettings = DirectCast(objBinaryFormatter.Deserialize(objFileStream), ApplicationSettings)
            End Using

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Fallback for GetDefaultsData: the settings file of the same name in the installation folder.
    ''' </summary>
    Public Sub GetDefaultsDataFromApplicationDirectory()
        GetDefaultsData(ApplicationDirectoryPath & "\" & DefaultsFileName, True)
    End Sub
End Module
