' The point and path tools, driven through the canvas's mouse and key events on drawn objects.
Public Class PointToolTests

    Private Canvas As CanvasControl

    ' The design points under control points (X1, Y1, X2, Y2, ...).
    Private Function D(ParamArray XY() As Single) As PointF()
        ' Takes the values in pairs and maps each pair through Design on the Canvas field, so
        ' Canvas must be set first. The count is Length \ 2, so an odd last value is dropped.
        ' D(100, 300, 150, 250) gives two points, the design points under (100,300) and (150,250).
        Return Enumerable.Range(0, XY.Length \ 2).Select(Function(i) Design(Canvas, XY(2 * i), XY(2 * i + 1))).ToArray
    End Function

    ' Draws with the Line (L) or Curve (C) tool, ends with Enter and selects everything.
    Private Function Draw(Tool As Keys, ParamArray XY() As Integer) As GraphicOject
        ' The tool key comes first so the clicks that follow add points with that tool. SelectAll
        ' belongs to the form, so every object ends up selected, not only the new one. The new
        ' object is taken to be the last in the list.
        Key(Canvas, Tool)
        Click(Canvas, XY)
        Key(Canvas, Keys.Enter)
        StartUp.MyTopForm.SelectAll()
        Return Canvas.MyGraphicObjects.Last
    End Function

    ''' <summary>
    ''' Keys values passed to Draw, combined with Keys.Shift by Or where the shifted tool is wanted.
    ''' </summary>
    Private Const LineTool = Keys.L
    Private Const CurveTool = Keys.C

    ' The line (100,100) (300,100) (300,200), selected.
    Private Function NewLine() As GraphicOject
        ' Each test gets a fresh canvas, kept in the field that D and AssertChangedInOneStep read.
        Canvas = NewCanvas()
        Return Draw(LineTool, 100, 100, 300, 100, 300, 200)
    End Function

    ' The tool changed the points of the first object to Expected in one undo step.
    Private Sub AssertChangedInOneStep(Expected As PointF(), Before As PointF())
        ' Only object 0 is checked. Expected is checked before the undo. A single UndoOperation
        ' must then bring back Before, which fails if the tool left its change in more than one
        ' undo step.
        AssertPoints(Expected, Canvas.MyGraphicObjects(0).PathPoints)
        Assert.Equal(0, Canvas.MultiStepIndex)
        Canvas.UndoOperation()
        AssertPoints(Before, Canvas.MyGraphicObjects(0).PathPoints)
    End Sub

    <Fact>
    Public Sub EditPointsDragsAnEndPointWithItsControlPoints()
        Canvas = NewCanvas()
        Draw(CurveTool, 100, 300, 150, 250, 250, 250, 300, 300, 350, 350, 450, 350, 500, 300)
        Key(Canvas, Keys.E)
        ' Dragging the end point (300,300) by (+20,+40) moves its control points (250,250) and
        ' (350,350) by the same offset, to (270,290) and (370,390). The other points stay where
        ' they were.
        Drag(Canvas, MouseButtons.Left, 300, 300, 320, 340)
        Assert.True(Canvas.PointSelected)
        AssertChangedInOneStep(D(100, 300, 150, 250, 270, 290, 320, 340, 370, 390, 450, 350, 500, 300),
                               D(100, 300, 150, 250, 250, 250, 300, 300, 350, 350, 450, 350, 500, 300))
    End Sub

    <Fact>
    Public Sub EditPointsMovesAColumnsRailsAndTheMenuPicksTheInsideRail()
        Canvas = NewCanvas()
        ' The tool is chosen with Shift and the L key here, so Draw is given Keys.None instead of
        ' a tool key.
        Key(Canvas, Keys.ShiftKey, Keys.Shift Or LineTool)
        Dim Column = Draw(Keys.None, 100, 100, 100, 140, 400, 100, 400, 140)
        Key(Canvas, Keys.E)
        ' The drag starts at (400,120), midway between the clicked ends (400,100) and (400,140),
        ' and moves it 40 down. The path end goes to (400,160), and rail 1's end to (400,180),
        ' while both left ends stay.
        Drag(Canvas, MouseButtons.Left, 400, 120, 400, 160)
        AssertPoints(D(100, 120, 400, 160), Column.PathPoints)
        AssertPoints(D(100, 140, 400, 180), Column.ChildGraphic(1).PathPoints)
        ' The handler is given a new menu item carrying the mode in its Tag. After it, the drag
        ' moves only rail 0's end, to (420,150), and the path keeps (400,160).
        Canvas.HandleRightMouseClick(New ToolStripMenuItem With {.Tag = MouseModes.InsideSatinPoint}, EventArgs.Empty)
        Drag(Canvas, MouseButtons.Left, 400, 160, 420, 150)
        AssertPoints(D(100, 100, 420, 150), Column.ChildGraphic(0).PathPoints)
        AssertPoints(D(100, 120, 400, 160), Column.PathPoints)
    End Sub

    <Fact>
    Public Sub AlignPointInXTakesTheSecondPointsX()
        NewLine()
        Key(Canvas, Keys.X)
        ' The first click picks the point to move and the second the point whose X it takes, so
        ' (300,200) becomes (100,200).
        Click(Canvas, 300, 200)
        Assert.Contains("now click the point whose X", StartUp.MyTopForm.InstructionStatusBar.Text)
        Click(Canvas, 100, 100)
        AssertChangedInOneStep(D(100, 100, 300, 100, 100, 200), D(100, 100, 300, 100, 300, 200))
    End Sub

    <Fact>
    Public Sub AlignPointToGridMovesThePointToTheNearestGridPoint()
        NewLine()
        StartUp.MyTopForm.AlignPointToGridMenu.PerformClick()
        Click(Canvas, 303, 202)
        Dim Mouse = D(303, 202)(0)
        Dim Sd = StartUp.AppSettings.Grid.SnapDistance
        ' The expected point is the mouse's design point rounded to the nearest multiple of
        ' SnapDistance on each axis, using Math.Round's default midpoint-to-even rule. With a snap
        ' distance of 10, an X of 303 would give 300.
        Dim Grid As New PointF(CSng(Math.Round(Mouse.X / Sd) * Sd), CSng(Math.Round(Mouse.Y / Sd) * Sd))
        AssertChangedInOneStep({D(100, 100)(0), D(300, 100)(0), Grid}, D(100, 100, 300, 100, 300, 200))
    End Sub

    <Fact>
    Public Sub MirrorPointInXReflectsThePointAboutTheSecond()
        NewLine()
        Key(Canvas, Keys.W)
        ' X is reflected about the second point and Y is kept: 2 × 300 − 100 = 500.
        Click(Canvas, 100, 100, 300, 100)
        AssertChangedInOneStep(D(500, 100, 300, 100, 300, 200), D(100, 100, 300, 100, 300, 200))
    End Sub

    <Fact>
    Public Sub MakePointsVerticalGivesTheSecondPointTheFirstsX()
        NewLine()
        Key(Canvas, Keys.V)
        ' The second clicked point takes the first point's X, so (300,200) becomes (100,200) and
        ' its Y is unchanged.
        Click(Canvas, 100, 100, 300, 200)
        AssertChangedInOneStep(D(100, 100, 300, 100, 100, 200), D(100, 100, 300, 100, 300, 200))
    End Sub

    <Fact>
    Public Sub SpacePointsHorizontallyOnTheRightClick()
        NewLine()
        StartUp.MyTopForm.SpaceSelectPointsHorizontalMenu.PerformClick()
        ' All three end points are picked and the right click ends the picking. The middle point's
        ' X moves to the midpoint of the outer two, (100 + 300) / 2 = 200, and every Y stays.
        Click(Canvas, 100, 100, 300, 100, 300, 200)
        Mouse(Canvas, "MouseDown", MouseButtons.Right, 300, 200)
        Mouse(Canvas, "MouseUp", MouseButtons.Right, 300, 200)
        AssertChangedInOneStep(D(100, 100, 200, 100, 300, 200), D(100, 100, 300, 100, 300, 200))
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheCurveBeforeAnEndPointAndAFirstPoint()
        NewLine()
        ' Draw's SelectAll leaves both the line and the curve selected.
        Draw(CurveTool, 100, 300, 150, 250, 250, 250, 300, 300, 350, 350, 450, 350, 500, 300)
        Key(Canvas, Keys.D)
        ' Clicking the curve's middle end point (300,300) removes it together with the two control
        ' points before it. The first end point (100,300) then leads straight into the second
        ' curve's control points.
        Click(Canvas, 300, 300)
        AssertPoints(D(100, 300, 350, 350, 450, 350, 500, 300), Canvas.MyGraphicObjects(1).PathPoints)
        Assert.Equal({"EndPoint", "ControlPoint", "ControlPoint", "EndPoint"}, Canvas.MyGraphicObjects(1).PointTypes)
        ' Clicking the line's first point drops that point. The undo check covers only this last
        ' deletion, on object 0.
        Click(Canvas, 100, 100)
        AssertChangedInOneStep(D(300, 100, 300, 200), D(100, 100, 300, 100, 300, 200))
    End Sub

    <Fact>
    Public Sub InsertLineBeforeAndAddCurveAfterAnEndPoint()
        Dim Line = NewLine()
        ' In insert-before mode, a click on (300,100) adds an end point halfway along the segment
        ' before it, at (200,100).
        Key(Canvas, Keys.Insert, LineTool)
        Click(Canvas, 300, 100)
        Key(Canvas, Keys.End, CurveTool)
        Assert.Equal("InsertCurveAfter", Canvas.CurrentMode)
        ' Adding a curve after the last end point (300,200) gives a straight curve to (300,250).
        ' Its control points sit a third and two thirds along: 200 + 50/3 = 650/3 and 200 + 100/3
        ' = 700/3.
        Click(Canvas, 300, 200)
        ' The object is read from the list again before its point types and node snaps are
        ' checked; there is one node snap per point.
        Line = Canvas.MyGraphicObjects(0)
        Assert.Equal({"EndPoint", "EndPoint", "EndPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint"}, Line.PointTypes)
        Assert.Equal(7, Line.NodeSnaps.Count)
        AssertChangedInOneStep(D(100, 100, 200, 100, 300, 100, 300, 200, 300, 650 / 3, 300, 700 / 3, 300, 250),
                               D(100, 100, 200, 100, 300, 100, 300, 200))
    End Sub

    <Fact>
    Public Sub AddEndPointsAtAPercentageAndAtAClickOnACurve()
        NewLine()
        StartUp.MyTopForm.AddEndPointsTextBox.Text = "25"
        StartUp.MyTopForm.PickAPercentagePointOnCurveMenuItem.PerformClick()
        ' The percentage is taken of the whole object's length, not the clicked segment. 25% of
        ' 200 + 100 is 75 from (100,100), which gives (175,100).
        Click(Canvas, 300, 150)
        AssertPoints(D(100, 100, 175, 100, 300, 100, 300, 200), Canvas.MyGraphicObjects(0).PathPoints)

        Dim Curve = Draw(CurveTool, 100, 300, 150, 250, 250, 250, 300, 300)
        StartUp.MyTopForm.PickAPointOnCurveMenu.PerformClick()
        ' The click at (200,262) is near the curve's midpoint. At t = 0.5 the curve point is
        ' (200,262.5), and halving the control polygon gives (125,275) and (162.5,262.5). The
        ' first half therefore ends in a new end point, and the curve grows from 4 to 7 points.
        Click(Canvas, 200, 262)
        Curve = Canvas.MyGraphicObjects.Last
        Assert.Equal(7, Curve.PathPoints.Count)
        AssertPoints(D(100, 300, 125, 275, 162.5, 262.5, 200, 262.5), Curve.PathPoints.Take(4))
        Assert.Equal("EndPoint", Curve.PointTypes(3))
    End Sub

    <Fact>
    Public Sub ReversePointOrderOnAClick()
        NewLine()
        Key(Canvas, Keys.O)
        ' A click on one point of the object reverses the order of all its points.
        Click(Canvas, 300, 100)
        AssertChangedInOneStep(D(300, 200, 300, 100, 100, 100), D(100, 100, 300, 100, 300, 200))
    End Sub

    <Fact>
    Public Sub SplitCurvesMakesTwoObjectsAtAnEndPoint()
        Dim Line = NewLine()
        ' The stitch type is set first so the test can see it carried over into the new object.
        Line.TypeOfStichLine = "AsDrawnSingle"
        Key(Canvas, Keys.ShiftKey, Keys.Shift Or Keys.J)
        ' Splitting at the middle end point (300,100) keeps that point in both parts. A single
        ' undo must also remove the second object, leaving one.
        Click(Canvas, 300, 100)
        Assert.Equal(2, Canvas.MyGraphicObjects.Count)
        AssertPoints(D(300, 100, 300, 200), Canvas.MyGraphicObjects(1).PathPoints)
        Assert.Equal("AsDrawnSingle", Canvas.MyGraphicObjects(1).TypeOfStichLine)
        AssertChangedInOneStep(D(100, 100, 300, 100), D(100, 100, 300, 100, 300, 200))
        Assert.Equal(1, Canvas.MyGraphicObjects.Count)
    End Sub

    <Fact>
    Public Sub JoinCurvesAppendsTheSecondObjectToTheFirst()
        NewLine()
        Draw(LineTool, 400, 300, 500, 300)
        Key(Canvas, Keys.J)
        ' The first click picks the object that is kept and the second the object appended to it.
        ' The appended points follow in their own order, (400,300) then (500,300).
        Click(Canvas, 100, 100)
        Assert.Contains("object to join to the first", StartUp.MyTopForm.InstructionStatusBar.Text)
        Click(Canvas, 500, 300)
        Assert.Equal(1, Canvas.MyGraphicObjects.Count)
        AssertChangedInOneStep(D(100, 100, 300, 100, 300, 200, 400, 300, 500, 300), D(100, 100, 300, 100, 300, 200))
    End Sub

End Class
