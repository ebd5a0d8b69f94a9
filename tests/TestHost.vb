' Shared set-up for the tests: one started program, as TopForm_Load leaves it after the welcome
' screen, with its settings and special folders in a temporary folder.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Module TestHost
    Private Started As Boolean
    Public TempFolder As String

    Public Sub StartProgram()
        If Started Then Exit Sub
        TempFolder = Path.Combine(Path.GetTempPath(), "QuadaFenTests" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(TempFolder)
        StartUp.CommonApplicationDataFolderLocation = Path.Combine(TempFolder, "Defaults")
        StartUp.ApplicationDirectoryPath = Path.Combine(TempFolder, "App")
        For Each Folder In {"FillPatterns", "Lettering", "StitchPatterns"}
            Directory.CreateDirectory(Path.Combine(StartUp.ApplicationDirectoryPath, Folder))
        Next
        StartUp.MyTopForm = New TopForm
        StartUp.Main()
        Started = True
    End Sub

    ' A new document, as File › New opens it.
    Public Function NewDocument() As MyDocument
        StartProgram()
        StartUp.MyTopForm.CreateNewDocument()
        StartUp.MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
        StartUp.MyNewCurrentDocument.DocumentStatus = "Saved"
        Return StartUp.MyNewCurrentDocument
    End Function
End Module
