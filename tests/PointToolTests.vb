Imports System.Reflection

' The point and path tools, driven through the canvas's mouse and key events on drawn objects.
Public Class PointToolTests

    Private Canvas As CanvasControl

    Private Sub Raise(EventName As String, Args As EventArgs)
        GetType(Control).GetMethod("On" & EventName, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Canvas, {Args})
    End Sub

    Private Sub Mouse(EventName As String, Button As MouseButtons, X As Integer, Y As Integer)
        Raise(EventName, New MouseEventArgs(Button, 1, X, Y, 0))
    End Sub

    ' Left clicks at control points (X1, Y1, X2, Y2, ...): move there, down, up.
    Private Sub Click(ParamArray XY() As Integer)
        For i = 0 To XY.Length - 1 Step 2
            Mouse("MouseMove", MouseButtons.None, XY(i), XY(i + 1))
            Mouse("MouseDown", MouseButtons.Left, XY(i), XY(i + 1))
            Mouse("MouseUp", MouseButtons.Left, XY(i), XY(i + 1))
        Next
    End Sub

    Private Sub Drag(X As Integer, Y As Integer, ToX As Integer, ToY As Integer)
        Mouse("MouseDown", MouseButtons.Left, X, Y)
        Mouse("MouseMove", MouseButtons.Left, ToX, ToY)
        Mouse("MouseUp", MouseButtons.Left, ToX, ToY)
    End Sub

    ' A key pressed with the keys held before it (Shift, Insert, End), then all let go.
    Private Sub Keys(ParamArray Pressed() As Keys)
        For Each K In Pressed
            Raise("KeyDown", New KeyEventArgs(K))
        Next
        Raise("KeyUp", New KeyEventArgs(Pressed.Last))
    End Sub

    ' The design points under control points (X1, Y1, X2, Y2, ...).
    Private Function D(ParamArray XY() As Single) As PointF()
        Return Enumerable.Range(0, XY.Length \ 2).Select(Function(i) New PointF((XY(2 * i) - Canvas.CanvasStartX) / Canvas.CurrentZoomValue, (XY(2 * i + 1) - Canvas.CanvasStartY) / Canvas.CurrentZoomValue)).ToArray
    End Function

    Private Sub AssertPoints(Expected As PointF(), Actual As IEnumerable(Of PointF))
        Assert.Equal(Expected.Length, Actual.Count)
        For i = 0 To Expected.Length - 1
            Assert.Equal(Expected(i).X, Actual(i).X, 2)
            Assert.Equal(Expected(i).Y, Actual(i).Y, 2)
        Next
    End Sub

    ' Draws with the Line (L) or Curve (C) tool, ends with Enter and selects everything.
    Private Function Draw(Tool As Keys, ParamArray XY() As Integer) As GraphicOject
        Keys(Tool)
        Click(XY)
        Keys(Windows.Forms.Keys.Enter)
        StartUp.MyTopForm.SelectAll()
        Return Canvas.MyGraphicObjects.Last
    End Function

    Private Const LineTool = Windows.Forms.Keys.L
    Private Const CurveTool = Windows.Forms.Keys.C

    ' The line (100,100) (300,100) (300,200), selected.
    Private Function NewLine() As GraphicOject
        Canvas = NewDocument().MyCanvasControl
        StartUp.MyTopForm.SnapToHoopMenu.Checked = False
        Return Draw(LineTool, 100, 100, 300, 100, 300, 200)
    End Function

    ' The tool changed the points of the first object to Expected in one undo step.
    Private Sub AssertChangedInOneStep(Expected As PointF(), Before As PointF())
        AssertPoints(Expected, Canvas.MyGraphicObjects(0).PathPoints)
        Assert.Equal(0, Canvas.MultiStepIndex)
        Canvas.UndoOperation()
        AssertPoints(Before, Canvas.MyGraphicObjects(0).PathPoints)
    End Sub

    <Fact>
    Public Sub EditPointsDragsAnEndPointWithItsControlPoints()
        Canvas = NewDocument().MyCanvasControl
        StartUp.MyTopForm.SnapToHoopMenu.Checked = False
        Draw(CurveTool, 100, 300, 150, 250, 250, 250, 300, 300, 350, 350, 450, 350, 500, 300)
        Keys(Windows.Forms.Keys.E)
        Drag(300, 300, 320, 340)
        Assert.True(Canvas.PointSelected)
        AssertChangedInOneStep(D(100, 300, 150, 250, 270, 290, 320, 340, 370, 390, 450, 350, 500, 300),
                               D(100, 300, 150, 250, 250, 250, 300, 300, 350, 350, 450, 350, 500, 300))
    End Sub

    <Fact>
    Public Sub EditPointsMovesAColumnsRailsAndTheMenuPicksTheInsideRail()
        Canvas = NewDocument().MyCanvasControl
        StartUp.MyTopForm.SnapToHoopMenu.Checked = False
        Keys(Windows.Forms.Keys.ShiftKey, Windows.Forms.Keys.Shift Or LineTool)
        Dim Column = Draw(Windows.Forms.Keys.None, 100, 100, 100, 140, 400, 100, 400, 140)
        Keys(Windows.Forms.Keys.E)
        Drag(400, 120, 400, 160)
        AssertPoints(D(100, 120, 400, 160), Column.PathPoints)
        AssertPoints(D(100, 140, 400, 180), Column.ChildGraphic(1).PathPoints)
        Canvas.HandleRightMouseClick(New ToolStripMenuItem With {.Tag = 2}, EventArgs.Empty)
        Drag(400, 160, 420, 150)
        AssertPoints(D(100, 100, 420, 150), Column.ChildGraphic(0).PathPoints)
        AssertPoints(D(100, 120, 400, 160), Column.PathPoints)
    End Sub

    <Fact>
    Public Sub AlignPointInXTakesTheSecondPointsX()
        NewLine()
        Keys(Windows.Forms.Keys.X)
        Click(300, 200)
        Assert.Contains("now click the point whose X", StartUp.MyTopForm.InstructionStatusBar.Text)
        Click(100, 100)
        AssertChangedInOneStep(D(100, 100, 300, 100, 100, 200), D(100, 100, 300, 100, 300, 200))
    End Sub

    <Fact>
    Public Sub AlignPointToGridMovesThePointToTheNearestGridPoint()
        NewLine()
        StartUp.MyTopForm.AlignPointToGridMenu.PerformClick()
        Click(303, 202)
        Dim Mouse = D(303, 202)(0)
        Dim Sd = StartUp.AppSettings.Grid.SnapDistance
        Dim Grid As New PointF(CSng(Math.Round(Mouse.X / Sd) * Sd), CSng(Math.Round(Mouse.Y / Sd) * Sd))
        AssertChangedInOneStep({D(100, 100)(0), D(300, 100)(0), Grid}, D(100, 100, 300, 100, 300, 200))
    End Sub

    <Fact>
    Public Sub MirrorPointInXReflectsThePointAboutTheSecond()
        NewLine()
        Keys(Windows.Forms.Keys.W)
        Click(100, 100, 300, 100)
        AssertChangedInOneStep(D(500, 100, 300, 100, 300, 200), D(100, 100, 300, 100, 300, 200))
    End Sub

    <Fact>
    Public Sub MakePointsVerticalGivesTheSecondPointTheFirstsX()
        NewLine()
        Keys(Windows.Forms.Keys.V)
        Click(100, 100, 300, 200)
        AssertChangedInOneStep(D(100, 100, 300, 100, 100, 200), D(100, 100, 300, 100, 300, 200))
    End Sub

    <Fact>
    Public Sub SpacePointsHorizontallyOnTheRightClick()
        NewLine()
        StartUp.MyTopForm.SpaceSelectPointsHorizontalMenu.PerformClick()
        Click(100, 100, 300, 100, 300, 200)
        Mouse("MouseDown", MouseButtons.Right, 300, 200)
        Mouse("MouseUp", MouseButtons.Right, 300, 200)
        AssertChangedInOneStep(D(100, 100, 200, 100, 300, 200), D(100, 100, 300, 100, 300, 200))
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheCurveBeforeAnEndPointAndAFirstPoint()
        NewLine()
        Draw(CurveTool, 100, 300, 150, 250, 250, 250, 300, 300, 350, 350, 450, 350, 500, 300)
        Keys(Windows.Forms.Keys.D)
        Click(300, 300)
        AssertPoints(D(100, 300, 350, 350, 450, 350, 500, 300), Canvas.MyGraphicObjects(1).PathPoints)
        Assert.Equal({"EndPoint", "ControlPoint", "ControlPoint", "EndPoint"}, Canvas.MyGraphicObjects(1).PointTypes)
        Click(100, 100)
        AssertChangedInOneStep(D(300, 100, 300, 200), D(100, 100, 300, 100, 300, 200))
    End Sub

    <Fact>
    Public Sub InsertLineBeforeAndAddCurveAfterAnEndPoint()
        Dim Line = NewLine()
        Keys(Windows.Forms.Keys.Insert, LineTool)
        Click(300, 100)
        Keys(Windows.Forms.Keys.End, CurveTool)
        Assert.Equal("InsertCurveAfter", Canvas.CurrentMode)
        Click(300, 200)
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
        Click(300, 150)
        AssertPoints(D(100, 100, 175, 100, 300, 100, 300, 200), Canvas.MyGraphicObjects(0).PathPoints)

        Dim Curve = Draw(CurveTool, 100, 300, 150, 250, 250, 250, 300, 300)
        StartUp.MyTopForm.PickAPointOnCurveMenu.PerformClick()
        Click(200, 262)
        Curve = Canvas.MyGraphicObjects.Last
        Assert.Equal(7, Curve.PathPoints.Count)
        AssertPoints(D(100, 300, 125, 275, 162.5, 262.5, 200, 262.5), Curve.PathPoints.Take(4))
        Assert.Equal("EndPoint", Curve.PointTypes(3))
    End Sub

    <Fact>
    Public Sub ReversePointOrderOnAClick()
        NewLine()
        Keys(Windows.Forms.Keys.O)
        Click(300, 100)
        AssertChangedInOneStep(D(300, 200, 300, 100, 100, 100), D(100, 100, 300, 100, 300, 200))
    End Sub

    <Fact>
    Public Sub SplitCurvesMakesTwoObjectsAtAnEndPoint()
        Dim Line = NewLine()
        Line.TypeOfStichLine = "AsDrawnSingle"
        Keys(Windows.Forms.Keys.ShiftKey, Windows.Forms.Keys.Shift Or Windows.Forms.Keys.J)
        Click(300, 100)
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
        Keys(Windows.Forms.Keys.J)
        Click(100, 100)
        Assert.Contains("object to join to the first", StartUp.MyTopForm.InstructionStatusBar.Text)
        Click(500, 300)
        Assert.Equal(1, Canvas.MyGraphicObjects.Count)
        AssertChangedInOneStep(D(100, 100, 300, 100, 300, 200, 400, 300, 500, 300), D(100, 100, 300, 100, 300, 200))
    End Sub

End Class
