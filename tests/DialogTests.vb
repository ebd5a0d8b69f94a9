' The licence key, jump stitch, lettering spacing and hoop dialogs, opened as the program
' opens them.
Public Class DialogTests

    ' A selected object in a new document, as the property grid sees it.
    Private Shared Function SelectedObject(Canvas As CanvasControl) As GraphicOject
        Dim Graphic As New GraphicOject
        ' The object is built without the drawing tools, so it is initialized and given default
        ' settings by hand before any points are added.
        Graphic.InitializeComponents()
        Graphic.SetToDefaults()
        Graphic.PathPoints.AddRange({New PointF(100, 100), New PointF(300, 100)})
        Graphic.Selected = True
        Canvas.MyGraphicObjects.Add(Graphic)
        Return Graphic
    End Function

    <Fact>
    Public Sub AMadeUpKeyIsRefusedAndKeptForTheNextStart()
        StartProgram()
        Try
            StartUp.MyWelcomeScreen = New WelcomeScreen
            StartUp.MyWelcomeScreen.Show()
            ' The handler passed to WhenOpen fills in and confirms the key form; the button click
            ' below is what opens that form.
            WhenOpen(Of LicenseKeyForm)(Sub(KeyForm)
                                             KeyForm.EmailAddressTextBox.Text = "someone@example.org"
                                             KeyForm.LicenseKeyTextBox.Text = "ABCD-1234-MADE-UP"
                                             KeyForm.OKButton.PerformClick()
                                         End Sub)
            StartUp.MyWelcomeScreen.EnterLicenseKeyButton.PerformClick()
            Assert.Equal(CInt(LicenseModes.EmailOrKeyNotEnteredCorrectly), LicenseMode)
            Assert.Contains("not entered correctly", StartUp.MyWelcomeScreen.WelcomeMessageLabel.Text)

            ' A second welcome screen shows the same message and the entered key is still held, so
            ' the rejected key carries over to the next start.
            Using NextStart As New WelcomeScreen
                NextStart.Show()
                Assert.Contains("not entered correctly", NextStart.WelcomeMessageLabel.Text)
                Assert.Equal("ABCD-1234-MADE-UP", StartUp.LicenseKey)
            End Using
        Finally
            ' Runs even when an assert fails, so the stored key and the welcome screen do not
            ' carry over into other tests.
            WriteRegistryKey("", "")
            StartUp.MyWelcomeScreen.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub AddingJumpAnchorsHandsTheCanvasANewPathAndClearingThemEndsAsAuto()
        Dim Canvas = NewDocument().MyCanvasControl
        Dim Graphic = SelectedObject(Canvas)
        Graphic.JumpAnchorPoints.Add(New PointF(50, 50))
        Canvas.UpdatePropertyGrid()

        WhenOpen(Of EditJumpsForm)(Sub(Dialog) Dialog.AddAnchorPointsButton.PerformClick())
        ' EditJumpStitches is called directly and returns the mode the dialog left, which is
        ' Manual after Add Anchor Points.
        Assert.Equal("Manual", Canvas.EditJumpStitches(Nothing, EventArgs.Empty))
        Assert.Equal("AddingJumpAnchorPoints", Canvas.CurrentMode)
        Assert.True(Canvas.EditingJumpStitches)
        ' The canvas switches to adding anchor points, starting from an empty path.
        Assert.Empty(Canvas.MyCurrentGraphObject.PathPoints)
        Assert.Equal("Manual", Graphic.EditJumpStitches)

        Canvas.CurrentMode = "Selecting"
        ' Cleared first, so the True asserted later shows the dialog itself marked the stitches
        ' for recalculation.
        Graphic.StichesNeedUpdate = False
        WhenOpen(Of EditJumpsForm)(Sub(Dialog)
                                        Dialog.ClearAnchorPointsButton.PerformClick()
                                        Dialog.AutoRadioButton.PerformClick()
                                        Dialog.OKButton.PerformClick()
                                    End Sub)
        ' Clearing the anchors, choosing Auto and confirming empties the anchor list, ends jump
        ' editing and marks the stitches stale.
        Assert.Equal("Auto", Canvas.EditJumpStitches(Nothing, EventArgs.Empty))
        Assert.Empty(Graphic.JumpAnchorPoints)
        Assert.True(Graphic.StichesNeedUpdate)
        Assert.False(Canvas.EditingJumpStitches)
        Assert.Equal("Auto", Graphic.EditJumpStitches)
    End Sub

    <Fact>
    Public Sub TheSpacingDialogHasARowPerLetterAndWritesManualSpacing()
        Dim Canvas = NewDocument().MyCanvasControl
        Dim Graphic = SelectedObject(Canvas)
        Graphic.TypeOfStichLine = "Lettering"
        Graphic.LetteringText = "AB"
        Graphic.TextSpacingValue = 10
        ' Each letter of "AB" has spacing 10 and is stitched, so the dialog starts with two
        ' matching rows.
        Graphic.TextSpacing.AddRange({10, 10})
        Graphic.LetterIsNotStitched.AddRange({False, False})
        Canvas.UpdatePropertyGrid()
        ' Cleared so the later True shows the dialog set it.
        Graphic.StichesNeedUpdate = False

        Dim Rows As Integer
        WhenOpen(Of LetteringSpacingForm)(Sub(Dialog)
                                              Rows = Dialog.SpacingDataGridView.RowCount
                                              Dialog.ManualRadioButton.PerformClick()
                                              ' DataGridView cells are indexed by column, then
                                              ' row. Cell (1,1) is the second letter's spacing and
                                              ' cell (2,0) is the first letter's not-stitched
                                              ' flag.
                                              Dialog.SpacingDataGridView(1, 1).Value = "25"
                                              Dialog.SpacingDataGridView(2, 0).Value = True
                                              Dialog.OKButton.PerformClick()
                                          End Sub)
        Assert.Equal("Manual", Canvas.EditTextSpacing(Nothing, EventArgs.Empty))
        Assert.Equal(2, Rows)
        Assert.Equal({10, 25}, Graphic.TextSpacing)
        Assert.Equal({True, False}, Graphic.LetterIsNotStitched)
        Assert.True(Graphic.StichesNeedUpdate)

        WhenOpen(Of LetteringSpacingForm)(Sub(Dialog)
                                              Dialog.AutoRadioButton.PerformClick()
                                              Dialog.OKButton.PerformClick()
                                          End Sub)
        Assert.Equal("Auto", Canvas.EditTextSpacing(Nothing, EventArgs.Empty))
        ' Auto sets every letter back to the single TextSpacingValue of 10.
        Assert.Equal({10, 10}, Graphic.TextSpacing)
    End Sub

    <Fact>
    Public Sub InsertTextOfSOSMakesFourClosedObjectsForEachStitchChoice()
        For Each Choice In {"Satin", "Fill", "AsDrawnQuad"}
            Dim Canvas = NewCanvas()
            WhenOpen(Of TextForm)(Sub(Dialog)
                                      Dialog.TextBox.Text = "SOS"
                                      ' The stitch radio button is found by name, for example
                                      ' SatinRadioButton for the choice Satin.
                                      CType(Dialog.Controls.Find(Choice & "RadioButton", True)(0), RadioButton).Checked = True
                                      Dialog.OKButton.PerformClick()
                                  End Sub)
            StartUp.MyTopForm.TextMenu.PerformClick()
            Assert.Equal(Enumerable.Repeat(Choice, 4), Canvas.MyGraphicObjects.Select(Function(G) G.TypeOfStichLine))
            ' Each object is closed: its first point equals its last.
            Assert.All(Canvas.MyGraphicObjects, Sub(G) Assert.Equal(G.PathPoints.First, G.PathPoints.Last))
        Next
    End Sub

    <Fact>
    Public Sub InsertTextWithNoTextSaysWhyNothingWasAdded()
        Dim Canvas = NewCanvas()
        ' Each message box is closed and then disposed, as it is owned by the dialog that stays open.
        Dim Messages As New List(Of Form), Tick As New Timer With {.Interval = 200}
        ' The timer fires on the UI thread while the message box's modal loop runs. It closes
        ' every modal form except the text dialog and collects them for counting.
        AddHandler Tick.Tick, Sub()
                                  For Each Message In Application.OpenForms.Cast(Of Form).Where(Function(F) F.Modal And Not TypeOf F Is TextForm).ToList
                                      Messages.Add(Message)
                                      Message.Close()
                                  Next
                              End Sub
        WhenOpen(Of TextForm)(Sub(Dialog)
                                  Dialog.TextBox.Text = ""
                                  Tick.Start()
                                  Dialog.OKButton.PerformClick()
                              End Sub)
        StartUp.MyTopForm.TextMenu.PerformClick()
        Tick.Stop()
        Messages.ForEach(Sub(Message) Message.Dispose())
        Assert.Empty(Canvas.MyGraphicObjects)
        ' With no text, nothing is added and the document stays Saved; exactly one message
        ' explains why.
        Assert.Equal("Saved", StartUp.MyNewCurrentDocument.DocumentStatus)
        Assert.Single(Messages)
    End Sub

    <Fact>
    Public Sub SetHoopStoresThePresetAndTheTypedGrid()
        NewDocument()
        Try
            StartUp.MyTopForm.SetHoopMenu.PerformClick()
            ' The hoop form is found open right after the click, so the menu shows it without
            ' blocking.
            Dim Hoop = Application.OpenForms.OfType(Of HoopSettings)().Single()
            Hoop.Hoop5X7Button.PerformClick()
            Assert.True(Hoop.InchesRadioButton.Checked)
            Assert.Equal("7", Hoop.WidthTextBox.Text)
            Hoop.MajorDivisionTextBox.Text = "0.5"
            Hoop.Close()

            Assert.Equal(UnitOfMeasurement.Inch, StartUp.AppSettings.Grid.Units)
            ' Stored units are 254 per inch: the 7-inch width becomes 7 × 254 = 1778, and the
            ' typed 0.5 becomes 127.
            Assert.Equal(1778.0F, StartUp.AppSettings.Grid.Width)
            Assert.Equal(127.0F, StartUp.AppSettings.Grid.MajorDivision)
        Finally
            ' Restores the default grid even when an assert fails, since the grid is shared by
            ' later tests.
            StartUp.AppSettings.Grid = New GridSettings
        End Try
    End Sub

    <Fact>
    Public Sub SetHoopKeepsTheInchPresetsFractionsUnderACommaCulture()
        NewDocument()
        Dim Culture = Threading.Thread.CurrentThread.CurrentCulture
        Try
            ' de-DE uses a comma as its decimal separator and a point as its group separator.
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
            StartUp.MyTopForm.SetHoopMenu.PerformClick()
            Dim Hoop = Application.OpenForms.OfType(Of HoopSettings)().Single()
            Hoop.Hoop5X7Button.PerformClick()
            Hoop.Close()

            ' The values are 0.25 inch (0.25 × 254 = 63.5) and 1/16 inch (254 / 16 = 15.875), so
            ' the preset's fractions must survive the comma culture.
            Assert.Equal(63.5F, StartUp.AppSettings.Grid.MajorDivision)
            Assert.Equal(15.875F, StartUp.AppSettings.Grid.SnapDistance)
        Finally
            ' The culture and the grid are restored whether or not the asserts pass.
            Threading.Thread.CurrentThread.CurrentCulture = Culture
            StartUp.AppSettings.Grid = New GridSettings
        End Try
    End Sub

End Class
