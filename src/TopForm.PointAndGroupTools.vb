' Menu handlers that steer the drawing canvas of the current document, reached through
' StartUp.MyNewCurrentDocument.MyCanvasControl. Most tools only arm a mode. They clear the other
' tool checks with DeselectToolBoxes, check their own item, reset MultiStepIndex and
' MultiStepGroupGUID so the canvas starts from its first step, set CurrentMode to a string the
' canvas acts on, show a step prompt and repaint. Other handlers act at once on the selected
' objects, skip construction lines, and then call UpdateUndoBuffer once. Most bodies sit in a Try
' with an empty Catch, so a failure part way leaves whatever was already set.
Partial Public Class TopForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Selects every object that is not a construction line. PathNeedsUpdate is set on each object
    ''' it changes, and a single RedrawJustObjects follows the loop rather than one redraw per
    ''' object.
    ''' </summary>
    Public Sub SelectAll()
        Try
            For I = 0 To StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Count - 1
                If StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(I).ConstructionLine = False Then
                    StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(I).Selected = True
                    StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(I).PathNeedsUpdate = True
                End If
            Next
            StartUp.MyNewCurrentDocument.MyCanvasControl.RedrawJustObjects()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Puts the first selected object's stitch points into CopiedStitches. Every object, selected
    ''' or not, is marked with PathNeedsUpdate and redrawn before the second loop reads
    ''' StichObjectPoints, so the copy is taken after that redraw and not from the state before it.
    ''' </summary>
    Private Sub CopyStichesFromStichObjectMenu_Click(sender As Object, e As EventArgs)
        Try
            For I = 0 To StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Count - 1
                StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(I).PathNeedsUpdate = True
            Next
            StartUp.MyNewCurrentDocument.MyCanvasControl.RedrawJustObjects()

            For I = 0 To StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Count - 1
                Dim CurrentGraphObject As GraphicOject = StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(I)
                If CurrentGraphObject.Selected Then
                    ' The list is copied, and PointF is a structure, so later edits to the
                    ' object's points do not change this copy. Only the first selected object in
                    ' list order is copied. With nothing selected, CopiedStitches keeps its
                    ' previous value.
                    CopiedStitches = New List(Of PointF)(CurrentGraphObject.StichObjectPoints)
                    Exit For
                End If
            Next


        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Arms the text tool. The mode and first prompt are set before TextForm opens. ShowDialog is
    ''' modal, so SelectingItems runs only after the user closes the text form.
    ''' </summary>
    Private Sub TextButton_Click(sender As Object, e As EventArgs) Handles TextMenu.Click
        Try
            DeselectToolBoxes()
            MyTopForm.InstructionStatusBar.Text = My.Resources.TextStep1
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "Text"
            TextForm.ShowDialog()
            SelectingItems()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Loads a picture file into a graphic object. CreateNewGraphObject runs before the dialog
    ''' opens, and the image, ShowImage and an opacity of 1 are then set on MyCurrentGraphObject.
    ''' The filter lists three file types, and the dialog shows one at a time.
    ''' </summary>
    Private Sub ImageButton_Click(sender As Object, e As EventArgs) Handles ImageMenu.Click
        Try
            DeselectToolBoxes()
            StartUp.MyNewCurrentDocument.MyCanvasControl.CreateNewGraphObject()
            Dim openFileDialog1 As New OpenFileDialog()
            openFileDialog1.Title = "Open image files"
            openFileDialog1.Filter = "Bmp files (*.bmp)|*.bmp|Jpeg files (*.jpg)|*.jpg|PNG files (*.png)|*.png"
            If openFileDialog1.ShowDialog() = DialogResult.OK Then
                If openFileDialog1.FileName <> "" Then
                    ' New Bitmap throws if the file cannot be read as an image. That lands in the
                    ' outer Catch, the only one in this file that shows the error in a message
                    ' box.
                    Dim NewImage As Bitmap = New Bitmap(openFileDialog1.FileName)
                    Try
                        ' A clone is stored, so the object holds its own bitmap while NewImage is
                        ' disposed below. The dispose runs whether or not this inner Try failed.
                        StartUp.MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.Image = CType(NewImage.Clone(), Bitmap)
                        StartUp.MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.ShowImage = True
                        StartUp.MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.Opacity = 1
                    Catch ex As Exception
                    End Try
                    NewImage.Dispose()
                End If
                ' These lines sit outside the FileName check, so any OK from the dialog switches
                ' the canvas to "Image" mode.
                MyTopForm.InstructionStatusBar.Text = My.Resources.ImageStep1
                StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "Image"
            End If
        Catch ex As Exception
            MessageBox.Show("Exception:" & ex.ToString, "Load error:")
        End Try
    End Sub

    Private Sub PanButton_Click(sender As Object, e As EventArgs) Handles PanMenu.Click
        PanCanvas()
    End Sub
    ''' <summary>
    ''' Pan mode also sets MoveActivated to False. It is the only handler in this file that does so.
    ''' </summary>
    Public Sub PanCanvas()
        Try
            DeselectToolBoxes()
            PanMenu.Checked = True
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "Pan"
            StartUp.MyNewCurrentDocument.MyCanvasControl.MoveActivated = False
            MyTopForm.InstructionStatusBar.Text = My.Resources.PanStep1
            StartUp.MyNewCurrentDocument.MyCanvasControl.PaintMe()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub UnselectAllMenu_Click(sender As Object, e As EventArgs) Handles UnselectAllMenu.Click
        UnselectAll()
        SelectingItems()
    End Sub
    ''' <summary>
    ''' Clears the selection on every object. Unlike SelectAll, construction lines are included, so
    ''' one that was selected some other way is cleared here too. A single redraw follows the loop.
    ''' </summary>
    Public Sub UnselectAll()
        Try
            For I = 0 To StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Count - 1
                StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(I).Selected = False
                StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(I).PathNeedsUpdate = True
            Next
            StartUp.MyNewCurrentDocument.MyCanvasControl.RedrawJustObjects()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub MakePointsHorizontalButton_Click(sender As Object, e As EventArgs) Handles MakePointsHorizontalMenu.Click
        MakePointsHorizontal()
    End Sub

    ''' <summary>
    ''' Arms the tool that aligns points horizontally. The multi-step state is reset so the canvas
    ''' starts at step one with no group left over from an earlier tool. IsOverHighlightedActive is
    ''' turned on, as in the other point and object pick modes here.
    ''' </summary>
    Public Sub MakePointsHorizontal()
        Try
            DeselectToolBoxes()
            MakePointsHorizontalMenu.Checked = True
            IsOverHighlightedActive = True
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = Nothing
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "AlignPointHorizontally"
            MyTopForm.InstructionStatusBar.Text = My.Resources.AlignPointHorizontallyStep1
            StartUp.MyNewCurrentDocument.MyCanvasControl.PaintMe()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub MakePointsVerticalButton_Click(sender As Object, e As EventArgs) Handles MakePointsVerticalMenu.Click
        MakePointsVertical()
    End Sub
    ''' <summary>
    ''' Same set-up as MakePointsHorizontal, with the vertical mode and prompt.
    ''' </summary>
    Public Sub MakePointsVertical()
        Try
            DeselectToolBoxes()
            MakePointsVerticalMenu.Checked = True
            IsOverHighlightedActive = True
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = Nothing
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "AlignPointVertically"
            MyTopForm.InstructionStatusBar.Text = My.Resources.AlignPointVerticallyStep1
            StartUp.MyNewCurrentDocument.MyCanvasControl.PaintMe()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Arms equal vertical spacing of points the user picks. This item and its parent,
    ''' SpaceSelectedPointsMenu, are both checked. MultiPointIndexes is cleared so points collected
    ''' by an earlier spacing run are not counted again.
    ''' </summary>
    Private Sub SpaceSelectedPointsVerticalMenu_Click(sender As Object, e As EventArgs) Handles SpaceSelectedPointsVerticalMenu.Click
        Try
            DeselectToolBoxes()
            IsOverHighlightedActive = True
            SpaceSelectedPointsVerticalMenu.Checked = True
            SpaceSelectedPointsMenu.Checked = True
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = Nothing
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiPointIndexes.Clear()
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "SpacePointsEquallyVertically"
            MyTopForm.InstructionStatusBar.Text = My.Resources.SpacePointsEquallyVerticallyStep1
            StartUp.MyNewCurrentDocument.MyCanvasControl.PaintMe()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Horizontal counterpart of the vertical spacing tool. The list of picked point indexes is
    ''' cleared here too, after the mode is set and before the repaint.
    ''' </summary>
    Private Sub SpaceSelectPointsHorizontalMenu_Click(sender As Object, e As EventArgs) Handles SpaceSelectPointsHorizontalMenu.Click
        Try
            DeselectToolBoxes()
            SpaceSelectPointsHorizontalMenu.Checked = True
            SpaceSelectedPointsMenu.Checked = True
            IsOverHighlightedActive = True
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = Nothing
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "SpacePointsEquallyHorizontally"
            MyTopForm.InstructionStatusBar.Text = My.Resources.SpacePointsEquallyHorizontallyStep1
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiPointIndexes.Clear()

            StartUp.MyNewCurrentDocument.MyCanvasControl.PaintMe()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Spacing in both directions, with the same set-up as the vertical and horizontal versions.
    ''' </summary>
    Private Sub SpaceSelectedPointsBothMenu_Click(sender As Object, e As EventArgs) Handles SpaceSelectedPointsBothMenu.Click
        Try
            DeselectToolBoxes()
            SpaceSelectedPointsBothMenu.Checked = True
            SpaceSelectedPointsMenu.Checked = True
            IsOverHighlightedActive = True
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = Nothing
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "SpacePointsEquallyBoth"
            MyTopForm.InstructionStatusBar.Text = My.Resources.SpacePointsEquallyBothStep1
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiPointIndexes.Clear()
            StartUp.MyNewCurrentDocument.MyCanvasControl.PaintMe()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Acts at once, with no click on the canvas. EvenlySpacePoints with "All" is applied to the
    ''' path points of each selected object that is not a construction line, and to those of each of
    ''' its children. For example, two selected objects with three children in all make five calls,
    ''' followed by a single UpdateUndoBuffer. No repaint is requested here.
    ''' </summary>
    Private Sub SpaceAllPointsBothMenu_Click(sender As Object, e As EventArgs) Handles SpaceAllPointsBothMenu.Click
        Try
            DeselectToolBoxes()

            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = Nothing
            For Each GraphObject In StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects
                ' And does not short-circuit in Visual Basic, so both flags are read for every
                ' object. Both are plain booleans, so the result is the same as with AndAlso.
                If GraphObject.Selected = True And GraphObject.ConstructionLine = False Then
                    StartUp.MyNewCurrentDocument.MyCanvasControl.EvenlySpacePoints(GraphObject.PathPoints, "All")
                    For Each ChildGraph In GraphObject.ChildGraphic
                        StartUp.MyNewCurrentDocument.MyCanvasControl.EvenlySpacePoints(ChildGraph.PathPoints, "All")
                    Next
                End If
            Next
            StartUp.MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()

            MyTopForm.InstructionStatusBar.Text = My.Resources.BlankString
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' As SpaceAllPointsBothMenu_Click, but passes "Vertical" to EvenlySpacePoints for each
    ''' selected object and its children.
    ''' </summary>
    Private Sub SpaceAllPointsVerticalMenu_Click(sender As Object, e As EventArgs) Handles SpaceAllPointsVerticalMenu.Click
        Try
            DeselectToolBoxes()
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = Nothing
            For Each GraphObject In StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects
                If GraphObject.Selected = True And GraphObject.ConstructionLine = False Then
                    StartUp.MyNewCurrentDocument.MyCanvasControl.EvenlySpacePoints(GraphObject.PathPoints, "Vertical")
                    For Each ChildGraph In GraphObject.ChildGraphic
                        StartUp.MyNewCurrentDocument.MyCanvasControl.EvenlySpacePoints(ChildGraph.PathPoints, "Vertical")
                    Next
                End If
            Next
            StartUp.MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()

            MyTopForm.InstructionStatusBar.Text = My.Resources.BlankString
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same loop again, passing "Horizontal".
    ''' </summary>
    Private Sub SpaceAllPointsHorizontalMenu_Click(sender As Object, e As EventArgs) Handles SpaceAllPointsHorizontalMenu.Click
        Try
            DeselectToolBoxes()
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = Nothing
            For Each GraphObject In StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects
                If GraphObject.Selected = True And GraphObject.ConstructionLine = False Then
                    StartUp.MyNewCurrentDocument.MyCanvasControl.EvenlySpacePoints(GraphObject.PathPoints, "Horizontal")
                    For Each ChildGraph In GraphObject.ChildGraphic
                        StartUp.MyNewCurrentDocument.MyCanvasControl.EvenlySpacePoints(ChildGraph.PathPoints, "Horizontal")
                    Next
                End If
            Next
            StartUp.MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()

            MyTopForm.InstructionStatusBar.Text = My.Resources.BlankString
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Like UnselectAllMenu_Click, this clears the selection and then calls SelectingItems.
    ''' </summary>
    Private Sub UnSelectAllButton_Click(sender As Object, e As EventArgs) Handles UnSelectAllMenuItem.Click
        UnselectAll()
        SelectingItems()
    End Sub

    ''' <summary>
    ''' SelectAll followed by SelectingItems, in the same order as the unselect items.
    ''' </summary>
    Private Sub SelectAllButton_Click(sender As Object, e As EventArgs) Handles SelectAllMenuItem.Click
        SelectAll()
        SelectingItems()
    End Sub

    Private Sub AlignPointXYMenu_Click(sender As Object, e As EventArgs) Handles AlignPointXYMenu.Click
        ALignPointXYGraphic()
    End Sub

    ''' <summary>
    ''' Arms the tool that aligns a point in both X and Y, with the same set-up as the single-axis
    ''' alignment tools.
    ''' </summary>
    Public Sub ALignPointXYGraphic()
        Try
            DeselectToolBoxes()
            AlignPointXYMenu.Checked = True
            IsOverHighlightedActive = True
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = Nothing
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "AlignPointInXY"
            MyTopForm.InstructionStatusBar.Text = My.Resources.AlignPointInXYStep1
            StartUp.MyNewCurrentDocument.MyCanvasControl.PaintMe()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Gives every selected non-construction object the same fresh Guid as its GroupGUID, so they
    ''' form one group. An object already in another group leaves it. With nothing selected, the new
    ''' Guid goes unused but the undo buffer is still updated. The handler ends in Selecting mode
    ''' with SelectMenu checked.
    ''' </summary>
    Private Sub GroupButton_Click(sender As Object, e As EventArgs) Handles GroupMenu.Click
        Try
            DeselectToolBoxes()
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = Nothing
            Dim GroupingGUID As Guid = Guid.NewGuid
            For Each GraphObject In StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects
                If GraphObject.Selected = True And GraphObject.ConstructionLine = False Then
                    GraphObject.GroupGUID = GroupingGUID
                End If
            Next
            ' DeselectToolBoxes runs a second time here, so the check on SelectMenu is set after
            ' the tool checks have been cleared.
            DeselectToolBoxes()
            SelectMenu.Checked = True
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "Selecting"
            MyTopForm.InstructionStatusBar.Text = My.Resources.BlankString
            StartUp.MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Takes the selected non-construction objects out of their group by setting GroupGUID to
    ''' Nothing. Other members of that group keep their GroupGUID. Like grouping, it then switches
    ''' to Selecting mode and records an undo state.
    ''' </summary>
    Private Sub UnGroupButton_Click(sender As Object, e As EventArgs) Handles UnGroupMenu.Click
        Try
            DeselectToolBoxes()
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = Nothing

            For Each GraphObject In StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects
                If GraphObject.Selected = True And GraphObject.ConstructionLine = False Then
                    GraphObject.GroupGUID = Nothing
                End If
            Next
            DeselectToolBoxes()
            SelectMenu.Checked = True
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "Selecting"
            MyTopForm.InstructionStatusBar.Text = My.Resources.BlankString
            StartUp.MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' IsAboutCenter is set before ScaleGraphic runs, because ScaleGraphic reads it to decide which
    ''' of the two scale items to check.
    ''' </summary>
    Private Sub AboutOriginClickHereWhenReadyMenu_Click(sender As Object, e As EventArgs) Handles AboutOriginClickHereWhenReadyMenu.Click
        StartUp.MyNewCurrentDocument.MyCanvasControl.IsAboutCenter = False
        ScaleGraphic()
    End Sub

    Private Sub AboutCenterClickHereWhenDoneMenu_Click(sender As Object, e As EventArgs) Handles AboutCenterClickHereWhenDoneMenu.Click
        StartUp.MyNewCurrentDocument.MyCanvasControl.IsAboutCenter = True
        ScaleGraphic()
    End Sub

    ''' <summary>
    ''' Arms the scale tool. The factor is read from ScaleThisAmountTextBox each time the tool
    ''' starts and is kept in StartUp.AppSettings.Defaults.ObjectScale.
    ''' </summary>
    Public Sub ScaleGraphic()
        Try
            DeselectToolBoxes()
            ScaleThisAmountMenu.Checked = True
            If StartUp.MyNewCurrentDocument.MyCanvasControl.IsAboutCenter = True Then
                AboutCenterClickHereWhenDoneMenu.Checked = True
            Else
                AboutOriginClickHereWhenReadyMenu.Checked = True
            End If
            IsOverHighlightedActive = True
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = Nothing
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "Scale"
            MyTopForm.InstructionStatusBar.Text = My.Resources.Scale
            ' Val reads the leading number and ignores the rest. "150" gives 150, "1.5x" gives
            ' 1.5, and text with no leading number gives 0. Val always takes a period as the
            ' decimal mark, whatever the culture.
            StartUp.AppSettings.Defaults.ObjectScale = CSng(Val(ScaleThisAmountTextBox.Text))
            StartUp.MyNewCurrentDocument.MyCanvasControl.PaintMe()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub SnapToHoopMenuItem_Click(sender As Object, e As EventArgs) Handles SnapToHoopMenu.Click
        ToggleSnap()
    End Sub
    ''' <summary>
    ''' Only flips the snap check. Unlike the display toggles below, it requests no repaint.
    ''' </summary>
    Public Sub ToggleSnap()
        If SnapToHoopMenu.Checked = True Then
            SnapToHoopMenu.Checked = False
        Else
            SnapToHoopMenu.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Show opens the hoop settings form without blocking, so this handler returns at once.
    ''' </summary>
    Private Sub SetHoopMenuItem_Click(sender As Object, e As EventArgs) Handles SetHoopMenu.Click
        HoopSettings.Show()
    End Sub

    Private Sub AlignCurveToGridButton_Click(sender As Object, e As EventArgs) Handles AlignCurveToGridMenu.Click
        AlignCurveToGridGraphic()
    End Sub

    ''' <summary>
    ''' Arms aligning a curve to the grid, with the same set-up as the point alignment tools.
    ''' </summary>
    Public Sub AlignCurveToGridGraphic()
        Try
            DeselectToolBoxes()
            AlignCurveToGridMenu.Checked = True
            IsOverHighlightedActive = True
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = Nothing
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "AlignCurveToGrid"
            MyTopForm.InstructionStatusBar.Text = My.Resources.AlignCurvesToGridStep1
            StartUp.MyNewCurrentDocument.MyCanvasControl.PaintMe()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' StartObjectTool is given the item to check, the mode string and the first prompt.
    ''' </summary>
    Private Sub AlignPointToGridMenu_Click(sender As Object, e As EventArgs) Handles AlignPointToGridMenu.Click
        StartObjectTool(AlignPointToGridMenu, "AlignPointToGrid", My.Resources.AlignPointToGridStep1)
    End Sub

    ''' <summary>
    ''' Add End Points To Curve: a click on a selected curve adds an end point where it is clicked,
    ''' or at the percentage of its length typed in AddEndPointsTextBox.
    ''' </summary>
    Private Sub PickAPointOnCurveMenu_Click(sender As Object, e As EventArgs) Handles PickAPointOnCurveMenu.Click, PickAPercentagePointOnCurveMenuItem.Click
        ' One handler serves both menu items. The sender decides between the click mode and the
        ' percentage mode, each with its own prompt.
        If sender Is PickAPointOnCurveMenu Then
            StartObjectTool(sender, "PickAPointOnCurve", My.Resources.PickAPointOnCurveStep1)
        Else
            StartObjectTool(sender, "PickAPercentagePointOnCurve", My.Resources.PickAPercentagePointOnCurveStep1)
        End If
        ' The parent menu is checked as well, as for Space Curves Equally.
        AddEnpointToCurveMenu.Checked = True
    End Sub

    ''' <summary>
    ''' Flips the stitch-point check and repaints straight away, so the canvas is drawn again with
    ''' the new check state.
    ''' </summary>
    Private Sub StichPointsMenu_Click(sender As Object, e As EventArgs) Handles StichPointsMenu.Click
        Try
            If StichPointsMenu.Checked = True Then
                StichPointsMenu.Checked = False
            Else
                StichPointsMenu.Checked = True
            End If
            StartUp.MyNewCurrentDocument.MyCanvasControl.PaintMe()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Same toggle and repaint, for construction lines.
    ''' </summary>
    Private Sub ConstructionLinesButton_Click(sender As Object, e As EventArgs) Handles ConstructionLinesMenu.Click
        Try
            If ConstructionLinesMenu.Checked = True Then
                ConstructionLinesMenu.Checked = False
            Else
                ConstructionLinesMenu.Checked = True
            End If
            StartUp.MyNewCurrentDocument.MyCanvasControl.PaintMe()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ShowHideLayerMenu_Click(sender As Object, e As EventArgs) Handles StitchStartStopMenu.Click, HandleIDsMenu.Click, JumpStichesMenu.Click, StitchDistanceGuideMarkerMenu.Click, RulerMenu.Click
        Try
            ' Same toggle-and-repaint pattern as for stitch points, for the item clicked.
            Dim LayerMenu As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
            ' The CType above throws for a sender that is not a ToolStripMenuItem. The Catch then
            ' skips both the toggle and the repaint.
            LayerMenu.Checked = Not LayerMenu.Checked
            StartUp.MyNewCurrentDocument.MyCanvasControl.PaintMe()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub PanToCenterMenu_Click(sender As Object, e As EventArgs) Handles PanToCenterMenu.Click
        Try
            ' As the canvas Load does: the design origin goes to the centre of the canvas.
            With StartUp.MyNewCurrentDocument.MyCanvasControl
                ' The / operator always gives a Double in Visual Basic, so an odd size keeps its
                ' half. A width of 801 gives a CanvasStartX of 400.5. UpdateGraphicsNow runs only
                ' after both coordinates are set.
                .CanvasStartX = CSng(.Width / 2)
                .CanvasStartY = CSng(.Height / 2)
                .UpdateGraphicsNow()
            End With
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The zoom factor is the typed value divided by 244. "488" gives 2 and "122" gives 0.5. Zero,
    ''' negative or non-numeric text fails the test and leaves the zoom unchanged, but UpdateZoom
    ''' still runs. The null check guards only the assignment, for when no document is open.
    ''' </summary>
    Private Sub ZoomTextBox_TextChanged(sender As Object, e As EventArgs) Handles ZoomTextBox.TextChanged
        Try
            If Val(ZoomTextBox.Text) / 244 > 0 Then
                If Not IsNothing(StartUp.MyNewCurrentDocument) Then
                    StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentZoomValue = CSng(Val(ZoomTextBox.Text) / 244)
                End If
            End If
            UpdateZoom()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Calls SelectingItems, then Paste(0, 0), then stores an undo state. This handler has no Try,
    ''' so an exception from Paste is not caught here.
    ''' </summary>
    Private Sub PasteAtSameLocationMenuItem_Click(sender As Object, e As EventArgs) Handles PasteAtSameLocationMenuItem.Click
        SelectingItems()
        Paste(0, 0)
        StartUp.MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
    End Sub

    ''' <summary>
    ''' Only the check, the mode and the prompt are set here. No paste is done in this handler.
    ''' </summary>
    Private Sub PasteAtMouseClickMenuItem_Click(sender As Object, e As EventArgs) Handles PasteAtMouseClickMenuItem.Click
        Try
            DeselectToolBoxes()
            PasteAtMouseClickMenuItem.Checked = True
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "Pasting"
            MyTopForm.InstructionStatusBar.Text = My.Resources.PasteAtClick
        Catch ex As Exception
        End Try
    End Sub

    Private Sub PasteStitchesToNewPathAtMouseClickMenu_Click(sender As Object, e As EventArgs) Handles PasteStitchesToNewPathAtMouseClickMenu.Click
        Try
            DeselectToolBoxes()
            PasteStitchesToNewPathAtMouseClickMenu.Checked = True
            ' As Paste at Mouse Click: the copied stitches wait for a canvas click.
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "PastingStitches"
            MyTopForm.InstructionStatusBar.Text = My.Resources.PasteStitchesAtClick
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Arms adding a hole, with the same multi-step reset and highlighting as the other pick tools.
    ''' </summary>
    Private Sub AddHoleToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddHoleToolStripMenu.Click
        Try
            DeselectToolBoxes()
            AddHoleToolStripMenu.Checked = True
            IsOverHighlightedActive = True
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = Nothing
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "AddHole"
            MyTopForm.InstructionStatusBar.Text = My.Resources.AddHoleStep1
            StartUp.MyNewCurrentDocument.MyCanvasControl.PaintMe()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Arms removing a hole, mirroring AddHole with its own mode and prompt.
    ''' </summary>
    Private Sub RemoveHoleToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RemoveHoleToolStripMenu.Click
        Try
            DeselectToolBoxes()
            RemoveHoleToolStripMenu.Checked = True
            IsOverHighlightedActive = True
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = Nothing
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "RemoveHole"
            MyTopForm.InstructionStatusBar.Text = My.Resources.RemoveHoleStep1
            StartUp.MyNewCurrentDocument.MyCanvasControl.PaintMe()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The graphic and underlay items all go through StartObjectTool, each with its own mode string
    ''' and prompt.
    ''' </summary>
    Private Sub AddGraphicMenu_Click(sender As Object, e As EventArgs) Handles AddGraphicMenu.Click
        StartObjectTool(AddGraphicMenu, "AddGraphic", My.Resources.AddGraphicStep1)
    End Sub

    Private Sub RemoveGraphicMenu_Click(sender As Object, e As EventArgs) Handles RemoveGraphicMenu.Click
        StartObjectTool(RemoveGraphicMenu, "RemoveGraphic", My.Resources.RemoveGraphicStep1)
    End Sub

    Private Sub AddUnderlayMenu_Click(sender As Object, e As EventArgs) Handles AddUnderlayMenu.Click
        StartObjectTool(AddUnderlayMenu, "AddUnderlay", My.Resources.AddUnderlayStep1)
    End Sub

    Private Sub RemoveUnderlayMenu_Click(sender As Object, e As EventArgs) Handles RemoveUnderlayMenu.Click
        StartObjectTool(RemoveUnderlayMenu, "RemoveUnderlay", My.Resources.RemoveUnderlayStep1)
    End Sub

    ''' <summary>
    ''' The mode string here is "ReverseInsideOutside", not the menu's name, and the prompt is the
    ''' ReverseInsideOutside resource.
    ''' </summary>
    Private Sub SwapInsideOutsideSatinLineMenu_Click(sender As Object, e As EventArgs) Handles SwapInsideOutsideSatinLineMenu.Click
        StartObjectTool(SwapInsideOutsideSatinLineMenu, "ReverseInsideOutside", My.Resources.ReverseInsideOutside)
    End Sub

End Class
