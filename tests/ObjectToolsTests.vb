' The curve and object tools, driven through the canvas's mouse and key events and the
' menus, and the Move By Dimension, Circular and Linear Pattern dialogs.
Public Class ObjectToolsTests

    ' Adds a selected line through the design points under the given control points, kept as an
    ' undo state, and returns a copy of its points.
    Private Function AddLine(Canvas As CanvasControl, ParamArray XY() As Integer) As List(Of PointF)
        Dim Line As New GraphicOject
        Line.InitializeComponents()
        Line.SetToDefaults()
        For i = 0 To XY.Length - 1 Step 2
            Line.PathPoints.Add(Design(Canvas, XY(i), XY(i + 1)))
            Line.PointTypes.Add("EndPoint")
            Line.NodeSnaps.Add(New NodeSnapsClass)
        Next
        ' The line is selected so that tools acting on the selection take it.
        Line.Selected = True
        Canvas.MyGraphicObjects.Add(Line)
        ' The undo state is recorded after the line is added, so a test's undo returns to this
        ' line rather than removing it.
        Canvas.UpdateUndoBuffer()
        ' ToList returns a separate list of point values, so later edits to the object leave the
        ' returned points unchanged.
        Return Line.PathPoints.ToList
    End Function

    ' After one undo the object at Index has its points back.
    Private Sub AssertOneUndo(Canvas As CanvasControl, Index As Integer, Before As List(Of PointF))
        ' A single undo must restore the points, within a tolerance of 1 for rounding.
        Canvas.UndoOperation()
        AssertPoints(Before, Canvas.MyGraphicObjects(Index).PathPoints, 1)
    End Sub

    <Fact>
    Public Sub AlignCurvesMovesTheFirstPickedCurveOntoTheTargetAndTheGrid()
        Dim Canvas = NewCanvas()
        Dim A = AddLine(Canvas, 100, 100, 200, 100)
        AddLine(Canvas, 300, 250, 400, 250)
        ' The first click picks the curve to move and the second picks the target. The curve
        ' slides 200 in X so that its start lies at the target's X of 300, with Y unchanged.
        StartUp.MyTopForm.AlignCurvesXMenu.PerformClick()
        Click(Canvas, 100, 100)
        Assert.Equal(QuadaFen.My.Resources.Resources.AlignCurveInXStep2, StartUp.MyTopForm.InstructionStatusBar.Text)
        Click(Canvas, 300, 250)
        AssertPoints({Design(Canvas, 300, 100), Design(Canvas, 400, 100)}, Canvas.MyGraphicObjects(0).PathPoints, 1)
        AssertOneUndo(Canvas, 0, A)

        StartUp.MyTopForm.AlignCurveToGridMenu.PerformClick()
        Canvas.RedrawJustObjects()
        Click(Canvas, 100, 100)
        Click(Canvas, 163, 171)
        Dim Grid = Design(Canvas, 163, 171)
        ' The expected grid point is the design point under the click, with each coordinate
        ' rounded to the nearest multiple of 10.
        Grid = New PointF(Math.Round(Grid.X / 10) * 10, Math.Round(Grid.Y / 10) * 10)
        AssertPoints({Grid}, {Canvas.MyGraphicObjects(0).PathPoints(0)}, 1)
    End Sub

    <Fact>
    Public Sub SpaceCurvesEquallySpacesThePickedCurvesOnTheRightClick()
        Dim Canvas = NewCanvas()
        AddLine(Canvas, 100, 100, 100, 150)
        Dim Middle = AddLine(Canvas, 130, 120, 130, 170)
        AddLine(Canvas, 300, 100, 300, 150)
        StartUp.MyTopForm.SpaceCurveEquallyHorizontalMenu.PerformClick()
        ' Three vertical lines sit at X 100, 130 and 300. Once picked, the middle one moves to
        ' (100 + 300) / 2 = 200, with Y unchanged.
        Assert.Equal("SpaceCurveEquallyHorizontal", Canvas.CurrentMode)
        For Each X In {100, 130, 300}
            ' The middle line is picked at its top, (130, 120); the others are picked at (X, 100).
            Click(Canvas, X, If(X = 130, 120, 100))
        Next
        Mouse(Canvas, "MouseMove", MouseButtons.None, 500, 500)
        ' The right press and release end the picking and apply the spacing.
        Mouse(Canvas, "MouseDown", MouseButtons.Right, 500, 500)
        Mouse(Canvas, "MouseUp", MouseButtons.Right, 500, 500)
        AssertPoints({Design(Canvas, 200, 120), Design(Canvas, 200, 170)}, Canvas.MyGraphicObjects(1).PathPoints, 1)
        AssertOneUndo(Canvas, 1, Middle)
    End Sub

    <Fact>
    Public Sub SpaceCurvesEquallyWithOnePickLeavesTheCurveOnTheRightClick()
        Dim Canvas = NewCanvas()
        Dim Line = AddLine(Canvas, 100, 100, 100, 150)
        StartUp.MyTopForm.SpaceCurveEquallyVerticalMenu.PerformClick()
        Click(Canvas, 100, 100)
        Mouse(Canvas, "MouseDown", MouseButtons.Right, 500, 500)
        Mouse(Canvas, "MouseUp", MouseButtons.Right, 500, 500)
        ' With one pick, the right click leaves the points exactly as they were, so no tolerance
        ' is given.
        AssertPoints(Line, Canvas.MyGraphicObjects(0).PathPoints)
    End Sub

    <Fact>
    Public Sub MirrorCurveInXMirrorsAboutThePickedHandle()
        Dim Canvas = NewCanvas()
        Dim Line = AddLine(Canvas, 100, 100, 300, 100, 300, 200)
        StartUp.MyTopForm.MirrorCurveInXMenu.PerformClick()
        ' The first click picks the curve and the second picks the handle whose X, 300, is the
        ' mirror axis: 100 becomes 500, and points on 300 stay put.
        Click(Canvas, 100, 100)
        Click(Canvas, 300, 200)
        AssertPoints({Design(Canvas, 500, 100), Design(Canvas, 300, 100), Design(Canvas, 300, 200)}, Canvas.MyGraphicObjects(0).PathPoints, 1)
        AssertOneUndo(Canvas, 0, Line)
    End Sub

    <Fact>
    Public Sub MirrorCurveInXLeavesTheGroupsConstructionLineInPlace()
        Dim Canvas = NewCanvas()
        AddLine(Canvas, 100, 100, 300, 100, 300, 200)
        Dim Construction = AddLine(Canvas, 100, 300, 200, 300)
        Dim Group = Guid.NewGuid
        ' Both objects share one group GUID, but the construction line keeps its points while its
        ' group partner is mirrored.
        Canvas.MyGraphicObjects(0).GroupGUID = Group
        Canvas.MyGraphicObjects(1).GroupGUID = Group
        Canvas.MyGraphicObjects(1).ConstructionLine = True
        StartUp.MyTopForm.MirrorCurveInXMenu.PerformClick()
        Click(Canvas, 100, 100)
        Click(Canvas, 300, 200)
        AssertPoints({Design(Canvas, 500, 100), Design(Canvas, 300, 100), Design(Canvas, 300, 200)}, Canvas.MyGraphicObjects(0).PathPoints, 1)
        AssertPoints(Construction, Canvas.MyGraphicObjects(1).PathPoints, 1)
    End Sub

    <Fact>
    Public Sub MirrorAboutTwoPointsReflectsTheSelectionInTheirLine()
        Dim Canvas = NewCanvas()
        Dim Line = AddLine(Canvas, 100, 300, 250, 300)
        StartUp.MyTopForm.MirrorCurveAboutTwoPointsMenu.PerformClick()
        Click(Canvas, 0, 0)
        ' The two clicks set the mirror line. Reflecting in x = y swaps the coordinates: (100,
        ' 300) becomes (300, 100) and (250, 300) becomes (300, 250).
        Click(Canvas, 100, 100)
        ' The line through them is the diagonal x = y on the screen.
        AssertPoints({Design(Canvas, 300, 100), Design(Canvas, 300, 250)}, Canvas.MyGraphicObjects(0).PathPoints, 1)
        AssertOneUndo(Canvas, 0, Line)
    End Sub

    <Fact>
    Public Sub Rotate90TurnsTheSelectionAndAFillAngleAboutTheClick()
        Dim Canvas = NewCanvas()
        Dim Line = AddLine(Canvas, 300, 200, 400, 200)
        Canvas.MyGraphicObjects(0).TypeOfStichLine = "Fill"
        ' The fill angle turns with the points: 300 + 90 = 390, which wraps to 30.
        Canvas.MyGraphicObjects(0).Angle = 300
        StartUp.MyTopForm.Rotate90Menu.PerformClick()
        ' About the click at (300, 300), an offset (dx, dy) becomes (dy, -dx): (0, -100) goes to
        ' (-100, 0), giving (200, 300).
        Click(Canvas, 300, 300)
        ' -90 in the matrix's sense: a quarter turn anticlockwise on the screen.
        AssertPoints({Design(Canvas, 200, 300), Design(Canvas, 200, 200)}, Canvas.MyGraphicObjects(0).PathPoints, 1)
        Assert.Equal(30, Canvas.MyGraphicObjects(0).Angle)
        AssertOneUndo(Canvas, 0, Line)
    End Sub

    <Fact>
    Public Sub FreeRotateFollowsTheMouseAndCommitsOneStep()
        Dim Canvas = NewCanvas()
        Dim Line = AddLine(Canvas, 400, 300, 500, 300)
        Key(Canvas, Keys.R)
        ' The first click sets the centre at (300, 300) and the second the reference at (400,
        ' 300). The last click at (300, 400) swings that direction a quarter turn, so (500, 300)
        ' lands at (300, 500).
        Click(Canvas, 300, 300)
        Click(Canvas, 400, 300)
        ' The mouse move in between only previews; the test still expects a single undo step.
        Mouse(Canvas, "MouseMove", MouseButtons.None, 380, 380)
        Click(Canvas, 300, 400)
        AssertPoints({Design(Canvas, 300, 400), Design(Canvas, 300, 500)}, Canvas.MyGraphicObjects(0).PathPoints, 1)
        ' The status goes back to the tool's first step, ready for another rotation.
        Assert.Equal(QuadaFen.My.Resources.Resources.FreeRotateStep1, StartUp.MyTopForm.InstructionStatusBar.Text)
        AssertOneUndo(Canvas, 0, Line)
    End Sub

    <Fact>
    Public Sub ScaleThisAmountScalesAboutTheCentreOrTheOrigin()
        Dim Canvas = NewCanvas()
        Dim Line = AddLine(Canvas, 200, 200, 300, 250)
        StartUp.MyTopForm.ScaleThisAmountTextBox.Text = "2"
        StartUp.MyTopForm.AboutCenterClickHereWhenDoneMenu.PerformClick()
        ' The click ends the scaling. About the centre (250, 225), a factor of 2 doubles each
        ' offset: (200, 200) becomes (150, 175).
        Click(Canvas, 600, 600)
        AssertPoints({Design(Canvas, 150, 175), Design(Canvas, 350, 275)}, Canvas.MyGraphicObjects(0).PathPoints, 1)
        AssertOneUndo(Canvas, 0, Line)

        StartUp.MyTopForm.AboutOriginClickHereWhenReadyMenu.PerformClick()
        Click(Canvas, 600, 600)
        ' The undo above restored Line, so the origin scale doubles the original design
        ' coordinates.
        AssertPoints(Line.Select(Function(P) New PointF(2 * P.X, 2 * P.Y)), Canvas.MyGraphicObjects(0).PathPoints, 1)
    End Sub

    <Fact>
    Public Sub ScaleUsingTwoPointsScalesByTheMouseDistanceRatio()
        Dim Canvas = NewCanvas()
        Dim Line = AddLine(Canvas, 300, 300, 350, 320)
        Key(Canvas, Keys.S)
        ' The base is (300, 300) and the reference (400, 300), a distance of 100. The final click
        ' is 200 from the base, so the ratio is 2 about the base, and (350, 320) becomes (400,
        ' 340).
        Click(Canvas, 300, 300)
        Click(Canvas, 400, 300)
        Mouse(Canvas, "MouseMove", MouseButtons.None, 450, 300)
        Click(Canvas, 300, 500)
        AssertPoints({Design(Canvas, 300, 300), Design(Canvas, 400, 340)}, Canvas.MyGraphicObjects(0).PathPoints, 1)
        AssertOneUndo(Canvas, 0, Line)
    End Sub

    <Fact>
    Public Sub OffsetCurveAddsACopyThroughTheClickedSide()
        Dim Canvas = NewCanvas()
        AddLine(Canvas, 100, 100, 300, 100, 300, 250)
        StartUp.MyTopForm.OffsetCurveMenu.PerformClick()
        Click(Canvas, 200, 100)
        Assert.Equal(QuadaFen.My.Resources.Resources.OffsetCurveStep2, StartUp.MyTopForm.InstructionStatusBar.Text)
        ' The click 20 above the curve picks the side and the distance. The corner is pushed
        ' outwards to (320, 80), and undo removes the copy.
        Click(Canvas, 200, 80)
        Assert.Equal(2, Canvas.MyGraphicObjects.Count)
        AssertPoints({Design(Canvas, 100, 80), Design(Canvas, 320, 80), Design(Canvas, 320, 250)}, Canvas.MyGraphicObjects(1).PathPoints, 1)
        Canvas.UndoOperation()
        Assert.Equal(1, Canvas.MyGraphicObjects.Count)
    End Sub

    <Fact>
    Public Sub MoveByDimensionMovesTheSelectionCentre()
        Dim Canvas = NewCanvas()
        Dim Line = AddLine(Canvas, 100, 100, 300, 200)
        StartUp.MyTopForm.MoveByDimensionMenu.PerformClick()
        Dim Dialog = Application.OpenForms.OfType(Of MoveByDimensionForm).Single
        Dim Centre = Design(Canvas, 200, 150)
        ' The dialog shows the selection's centre X rounded to whole units.
        Assert.Equal(Format(Centre.X, "0"), Dialog.GraphicXTextBox.Text)
        Dialog.NewXTextBox.Text = Val(Dialog.GraphicXTextBox.Text) + 50
        ' Adding 20 to the dialog's Y lowers the design Y by 20, so the dialog's Y runs opposite
        ' to the design Y.
        Dialog.NewYTextBox.Text = Val(Dialog.GraphicYTextBox.Text) + 20
        Dialog.PreviewButton.PerformClick()
        Dialog.OKButton.PerformClick()
        AssertPoints(Line.Select(Function(P) New PointF(P.X + 50, P.Y - 20)), Canvas.MyGraphicObjects(0).PathPoints, 1)
        AssertOneUndo(Canvas, 0, Line)
    End Sub

    <Fact>
    Public Sub UnderACommaCultureThePatternMoveAndScaleBoxesKeepTheirFractions()
        Dim Canvas = NewCanvas()
        Dim Line = AddLine(Canvas, 100, 100, 300, 200)
        Dim Culture = Threading.Thread.CurrentThread.CurrentCulture
        Try
            ' Under de-DE the decimal separator is a comma, while the settings hold "0.5" and
            ' 12.5.
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
            StartUp.AppSettings.MoveByDimension.NudgeX = "0.5"
            StartUp.MyTopForm.MoveByDimensionMenu.PerformClick()
            Dim Move = Application.OpenForms.OfType(Of MoveByDimensionForm).Single
            Move.NudgeRightButton.PerformClick()
            Move.OKButton.PerformClick()
            ' One nudge to the right moves exactly 0.5 in X, so no tolerance is given.
            AssertPoints(Line.Select(Function(P) New PointF(P.X + 0.5F, P.Y)), Canvas.MyGraphicObjects(0).PathPoints)
            StartUp.AppSettings.LinearPattern.X = 12.5F
            StartUp.MyTopForm.CreateLinearPatternFromSelectedObject.PerformClick()
            ' Closing the dialog without OK must still leave 12.5 in the settings.
            Application.OpenForms.OfType(Of LinearPatternForm).Single.Close()
            Assert.Equal(12.5F, StartUp.AppSettings.LinearPattern.X)
            StartUp.AppSettings.CircularPattern.ArcOrCenter = 0
            StartUp.AppSettings.CircularPattern.Radius = 12.5F
            StartUp.MyTopForm.CreateCircularPatternFromSelectedObjectMenu.PerformClick()
            Application.OpenForms.OfType(Of CircularPatternForm).Single.Close()
            Assert.Equal(12.5F, StartUp.AppSettings.CircularPattern.Radius)
            StartUp.AppSettings.Defaults.ObjectScale = 1.5F
            ' This file name is never written by the test, yet the scale box must still be filled
            ' from Defaults.ObjectScale.
            StartUp.GetDefaultsData(Path.Combine(TempFolder, "none.hsd"))
            ' Val reads only a period as the decimal point, so the box must show 1.5 with a period
            ' even under the comma culture.
            Assert.Equal(1.5, Val(StartUp.MyTopForm.ScaleThisAmountTextBox.Text))
        Finally
            ' The culture and the settings touched here are restored, so later tests start from
            ' fresh values.
            Threading.Thread.CurrentThread.CurrentCulture = Culture
            StartUp.AppSettings.LinearPattern = New LinearPatternSettings
            StartUp.AppSettings.CircularPattern = New CircularPatternSettings
            StartUp.AppSettings.MoveByDimension = New MoveByDimensionSettings
            StartUp.AppSettings.Defaults.ObjectScale = 1
        End Try
    End Sub

    <Fact>
    Public Sub CircularPatternRepeatsTheSelectionAroundTheCentre()
        Dim Canvas = NewCanvas()
        Dim Line = AddLine(Canvas, 300, 200, 400, 250)
        ' ArcOrCenter 1 with a centre at (0, 0) and 4 copies set 90 degrees apart.
        StartUp.AppSettings.CircularPattern.ArcOrCenter = 1
        StartUp.AppSettings.CircularPattern.X = 0
        StartUp.AppSettings.CircularPattern.Y = 0
        StartUp.AppSettings.CircularPattern.Number = 4
        StartUp.AppSettings.CircularPattern.AngleBetween = 90
        StartUp.MyTopForm.CreateCircularPatternFromSelectedObjectMenu.PerformClick()
        Dim Dialog = Application.OpenForms.OfType(Of CircularPatternForm).Single
        Dialog.OKButton.PerformClick()
        ' The count of 4 includes the original, so three copies are added; the single undo below
        ' removes all three.
        Assert.Equal(4, Canvas.MyGraphicObjects.Count)
        ' A quarter turn anticlockwise on the screen about the design origin: (x, y) to (y, -x).
        AssertPoints(Line.Select(Function(P) New PointF(P.Y, -P.X)), Canvas.MyGraphicObjects(1).PathPoints, 1)
        Canvas.UndoOperation()
        Assert.Equal(1, Canvas.MyGraphicObjects.Count)
    End Sub

    <Fact>
    Public Sub CircularPatternKeepsTheTypedCountWhenTheModeChanges()
        Dim Canvas = NewCanvas()
        AddLine(Canvas, 300, 200, 400, 250)
        StartUp.AppSettings.CircularPattern.ArcOrCenter = 0
        StartUp.AppSettings.CircularPattern.Number = 6
        StartUp.AppSettings.CircularPattern.TotalAngle = 360
        StartUp.AppSettings.CircularPattern.AngleBetween = 60
        StartUp.MyTopForm.CreateCircularPatternFromSelectedObjectMenu.PerformClick()
        Dim Dialog = Application.OpenForms.OfType(Of CircularPatternForm).Single
        Dialog.NumberTextBox.Text = "4"
        ' The key event lets the box's key handler see the typed 4, and switching to Center mode
        ' must not bring back 6.
        Key(Dialog.NumberTextBox, Keys.D4)
        Dialog.CenterRadioButton.PerformClick()
        Dialog.OKButton.PerformClick()
        Assert.Equal(4, Canvas.MyGraphicObjects.Count)
    End Sub

    <Fact>
    Public Sub CircularPatternInArcModeKeepsThePickedCentre()
        Dim Canvas = NewCanvas()
        Dim Line = AddLine(Canvas, 300, 200, 400, 200)
        StartUp.AppSettings.CircularPattern.ArcOrCenter = 1
        StartUp.AppSettings.CircularPattern.Number = 4
        StartUp.AppSettings.CircularPattern.TotalAngle = 360
        StartUp.AppSettings.CircularPattern.AngleBetween = 90
        StartUp.MyTopForm.CreateCircularPatternFromSelectedObjectMenu.PerformClick()
        ' Choose Center hands a click to the canvas, and that click at (250, 200) becomes the
        ' centre.
        Application.OpenForms.OfType(Of CircularPatternForm).Single.ChooseCenterButton.PerformClick()
        Click(Canvas, 250, 200)
        Dim Dialog = Application.OpenForms.OfType(Of CircularPatternForm).Single
        Dialog.ArcRadioButton.PerformClick()
        Dialog.OKButton.PerformClick()
        ' A quarter turn about the picked centre, within the dialog's whole-unit rounding.
        Dim C = Design(Canvas, 250, 200)
        For i = 0 To 1
            ' The rotation is (x, y) to (C.X + y - C.Y, C.Y - x + C.X), within 2 units for the
            ' dialog's rounding.
            Assert.Equal(C.X + Line(i).Y - C.Y, Canvas.MyGraphicObjects(1).PathPoints(i).X, 2.0)
            Assert.Equal(C.Y - Line(i).X + C.X, Canvas.MyGraphicObjects(1).PathPoints(i).Y, 2.0)
        Next
    End Sub

    <Fact>
    Public Sub LinearPatternRepeatsTheSelectionInSteps()
        Dim Canvas = NewCanvas()
        Dim Line = AddLine(Canvas, 300, 200, 400, 250)
        StartUp.MyTopForm.CreateLinearPatternFromSelectedObject.PerformClick()
        Dim Dialog = Application.OpenForms.OfType(Of LinearPatternForm).Single
        Dialog.NumberTextBox.Text = "3"
        Dialog.XTextBox.Text = "100"
        Dialog.YTextBox.Text = "50"
        ' There are 3 objects in all, each one step of (100, 50) from the last. The third is two
        ' steps on: X + 200, and design Y - 100 because the dialog's Y runs opposite to the design
        ' Y.
        Dialog.OKButton.PerformClick()
        Assert.Equal(3, Canvas.MyGraphicObjects.Count)
        AssertPoints(Line.Select(Function(P) New PointF(P.X + 200, P.Y - 100)), Canvas.MyGraphicObjects(2).PathPoints, 1)
        ' The typed count is kept in the settings, and the single undo below removes both copies.
        Assert.Equal(3, StartUp.AppSettings.LinearPattern.Number)
        Canvas.UndoOperation()
        Assert.Equal(1, Canvas.MyGraphicObjects.Count)
    End Sub

End Class
