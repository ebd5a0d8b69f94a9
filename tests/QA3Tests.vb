' QA across issues 2, 9 and 10: the welcome screen's licence messages, and File › Save of a saved document.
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

    <Fact>
    Public Sub SaveWritesASavedDocumentToItsFileWithoutAskingForAName()
        Dim Doc = NewDocument()
        Dim FileName = Path.Combine(TempFolder, Guid.NewGuid.ToString("N") & ".stich")
        StartUp.MyTopForm.Save(FileName)
        Dim G As New GraphicOject
        G.InitializeComponents()
        Doc.MyCanvasControl.MyGraphicObjects.Add(G)
        ' Any dialog (Save As asking for a name) is counted and closed.
        Dim Asked As Integer, Tick As New Timer With {.Interval = 200}
        AddHandler Tick.Tick, Sub()
                                  For Each Dialog In Application.OpenForms.Cast(Of Form).Where(Function(F) F.Modal).ToList
                                      Asked += 1
                                      Dialog.Close()
                                  Next
                              End Sub
        Tick.Start()
        StartUp.MyTopForm.SaveToolStripMenuItem.PerformClick()
        Tick.Stop()
        Assert.Equal(0, Asked)
        Using FS As New FileStream(FileName, FileMode.Open)
            Assert.Single(CType(New Runtime.Serialization.Formatters.Binary.BinaryFormatter().Deserialize(FS), List(Of GraphicOject)))
        End Using
    End Sub

End Class
