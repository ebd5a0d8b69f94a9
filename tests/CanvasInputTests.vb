''' <summary>
''' Drives the canvas the way a user does: a shortcut key or menu item picks a tool, clicks and
''' drags in screen pixels place or move points, and Enter ends an object. Expected points are
''' written as Design applied to the same pixel positions, so they follow whatever mapping the
''' canvas uses. A just-finished object is read from the end of MyGraphicObjects. Each test starts
''' from NewCanvas, but some change application-wide settings such as the snap distance and the
''' snap-to-hoop check. Beyond drawing, the tests cover selection, moving with undo, right-button
''' panning, copy and paste, and the handle hit test.
''' </summary>
Public Class CanvasInputTests

    ' A three-point line drawn with the Line tool (L) and ended with Enter.
    Private Function DrawLine(Canvas As CanvasControl) As GraphicOject
        Key(Canvas, Keys.L)
        Click(Canvas, 100, 100)
        Click(Canvas, 300, 100)
        Click(Canvas, 300, 200)
        Key(Canvas, Keys.Enter)
        ' Enter appends the finished object to the end of the list, so the last entry is the line
        ' just drawn.
        Return Canvas.MyGraphicObjects.Last
    End Function

    <Fact>
    Public Sub ClicksDrawALineAndATwoSegmentCurve()
        Dim Canvas = NewCanvas()
        Dim Line = DrawLine(Canvas)
        AssertPoints({Design(Canvas, 100, 100), Design(Canvas, 300, 100), Design(Canvas, 300, 200)}, Line.PathPoints)
        Assert.Equal({"EndPoint", "EndPoint", "EndPoint"}, Line.PointTypes)
        ' There is one node snap per path point.
        Assert.Equal(3, Line.NodeSnaps.Count)
        Assert.True(Line.StichLinePoints.Count > 3)

        Key(Canvas, Keys.C)
        ' Y is 300 plus X mod 100. The clicks are therefore (100,300), (150,350), (250,350),
        ' (300,300), (350,350), (450,350), (500,300) and (550,350).
        For Each X In {100, 150, 250, 300, 350, 450, 500, 550}
            Click(Canvas, X, 300 + (X Mod 100))
            If X = 100 Then Assert.StartsWith("Curve: click to place the control point", StartUp.MyTopForm.InstructionStatusBar.Text)
        Next
        Key(Canvas, Keys.Enter)
        Dim Curve = Canvas.MyGraphicObjects.Last
        ' Seven kept points make two Bezier segments. The seventh click, (500,300), is the last
        ' end point, so the eighth click (550,350) is not among the curve's points.
        Assert.Equal({"EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint"}, Curve.PointTypes)
        AssertPoints({Design(Canvas, 500, 300)}, {Curve.PathPoints.Last})
        Assert.Equal(7, Curve.NodeSnaps.Count)
        Assert.True(Curve.StichLinePoints.Count > 3)
        ' Two objects give two thumbnail rows, and Enter leaves the canvas in Selecting mode.
        Assert.Equal(2, StartUp.MyNewCurrentDocument.GraphicObjectThumbnailGrid.Rows.Count)
        Assert.Equal("Selecting", Canvas.CurrentMode)
    End Sub

    <Fact>
    Public Sub SnapToHoopPutsTheClicksOnTheGridAndWithSnapDistance0AtTheClicks()
        Dim Canvas = NewCanvas()
        StartUp.MyTopForm.SnapToHoopMenu.Checked = True
        Dim OldSnapDistance = StartUp.AppSettings.Grid.SnapDistance
        ' A snap distance of 0 must leave the clicks where they are even with snapping on.
        StartUp.AppSettings.Grid.SnapDistance = 0
        Dim AtClicks = DrawLine(Canvas)
        StartUp.AppSettings.Grid.SnapDistance = 10
        Dim OnGrid = DrawLine(Canvas)
        ' The old distance is put back before the asserts, so a failing assert does not leave the
        ' grid at 10 for later tests.
        StartUp.AppSettings.Grid.SnapDistance = OldSnapDistance
        AssertPoints({Design(Canvas, 100, 100), Design(Canvas, 300, 100), Design(Canvas, 300, 200)}, AtClicks.PathPoints)
        ' With distance 10, each design coordinate is rounded to the nearest multiple of 10; for
        ' example, 123.4 becomes 120 and 126 becomes 130.
        Dim Snap = Function(X As Integer, Y As Integer) New PointF(Math.Round(Design(Canvas, X, Y).X / 10) * 10, Math.Round(Design(Canvas, X, Y).Y / 10) * 10)
        AssertPoints({Snap(100, 100), Snap(300, 100), Snap(300, 200)}, OnGrid.PathPoints)
    End Sub

    <Fact>
    Public Sub TheCanvasReachesTheEdgesOfItsPanelWhereverTheSplitterIs()
        Dim Canvas = NewCanvas()
        Dim Split = StartUp.MyNewCurrentDocument.SplitContainer1
        ' The splitter is moved 300 pixels one way and then back. Both times the canvas must stay
        ' within 8 pixels of the panel's right and bottom edges.
        For Each Distance In {Split.SplitterDistance - 300, Split.SplitterDistance}
            Split.SplitterDistance = Distance
            Assert.InRange(Split.Panel1.ClientSize.Width - Canvas.Right, 0, 8)
            Assert.InRange(Split.Panel1.ClientSize.Height - Canvas.Bottom, 0, 8)
        Next
    End Sub

    <Fact>
    Public Sub ALineColumnAlternatesRailsAndGetsSatinStitches()
        Dim Canvas = NewCanvas()
        StartUp.MyTopForm.LineColumnMenu.PerformClick()
        ' Clicks alternate between the rails: the first, third and fifth are at y 100, and the
        ' second and fourth are at y 140.
        Click(Canvas, 100, 100)
        Assert.Contains("end point on the outside rail", StartUp.MyTopForm.InstructionStatusBar.Text)
        Click(Canvas, 100, 140)
        Click(Canvas, 400, 100)
        Click(Canvas, 400, 140)
        Click(Canvas, 500, 100)
        Key(Canvas, Keys.Enter)
        Dim Column = Canvas.MyGraphicObjects.Last
        Assert.True(Column.TypeOfStichLine = "Satin" And Column.SatinManual)
        ' The fifth click ends both rails, so the second rail also finishes at (500,100).
        AssertPoints({Design(Canvas, 100, 100), Design(Canvas, 400, 100), Design(Canvas, 500, 100)}, Column.ChildGraphic(0).PathPoints)
        AssertPoints({Design(Canvas, 100, 140), Design(Canvas, 400, 140), Design(Canvas, 500, 100)}, Column.ChildGraphic(1).PathPoints)
        ' The parent path runs midway between the rails: (100,100) and (100,140) give (100,120).
        ' Where the rails meet at (500,100), the parent ends there too.
        AssertPoints({Design(Canvas, 100, 120), Design(Canvas, 400, 120), Design(Canvas, 500, 100)}, Column.PathPoints)
        Assert.Equal(3, Column.ChildGraphic(1).PointTypes.Count)
        Assert.True(Column.StichLinePoints.Count > 20)
    End Sub

    <Fact>
    Public Sub EndingACurvedColumnTrimsTheRailsWithTheParent()
        Dim Canvas = NewCanvas()
        ' Shift+C starts a curved column.
        Key(Canvas, Keys.ShiftKey, Keys.Shift Or Keys.C)
        Click(Canvas, 100, 100)
        Click(Canvas, 100, 140)
        Click(Canvas, 200, 100)
        ' After the third click the tool asks for a control point, because a curved segment needs
        ' control points before its end point.
        Assert.Contains("control point on the outside rail", StartUp.MyTopForm.InstructionStatusBar.Text)
        Click(Canvas, 200, 140)
        ' Four clicks do not complete a curved segment. Enter therefore trims the parent and both
        ' rails back to their first point, and the second rail keeps only the second click at
        ' (100,140).
        Key(Canvas, Keys.Enter)
        Dim Column = Canvas.MyGraphicObjects.Last
        Assert.Equal(1, Column.PathPoints.Count)
        Assert.Equal(1, Column.NodeSnaps.Count)
        Assert.Equal({"EndPoint"}, Column.ChildGraphic(0).PointTypes)
        AssertPoints({Design(Canvas, 100, 140)}, Column.ChildGraphic(1).PathPoints)
    End Sub

    <Fact>
    Public Sub AClickSelectsAndUnselectsAnObject()
        Dim Canvas = NewCanvas()
        Dim Line = DrawLine(Canvas)
        ' (200,150) lies 50 pixels below the first segment and 100 left of the second, so it hits
        ' neither. (200,101) lies 1 pixel from the first segment and selects the line.
        Click(Canvas, 200, 150)
        Assert.False(Line.Selected)
        Click(Canvas, 200, 101)
        Assert.True(Line.Selected)
        StartUp.MyTopForm.UnselectMenu.PerformClick()
        ' After the Unselect menu, a click directly on the second segment at x 300 must leave the
        ' line unselected.
        Click(Canvas, 300, 150)
        Assert.False(Line.Selected)
    End Sub

    <Fact>
    Public Sub DraggingMovesTheSelectionAndOneUndoPutsItBack()
        Dim Canvas = NewCanvas()
        DrawLine(Canvas)
        Click(Canvas, 200, 100)
        Key(Canvas, Keys.M)
        ' The drag moves the selection by the whole offset from (200,100) to (240,180), which is
        ' (40,80). The last point (300,200) therefore becomes (340,280).
        Drag(Canvas, MouseButtons.Left, 200, 100, 220, 140, 240, 180)
        Dim Moved = Canvas.MyGraphicObjects.Last
        AssertPoints({Design(Canvas, 340, 280)}, {Moved.PathPoints.Last})
        ' One undo puts back the whole drag, not just its last step.
        Canvas.UndoOperation()
        AssertPoints({Design(Canvas, 300, 200)}, {Canvas.MyGraphicObjects.Last.PathPoints.Last})
    End Sub

    <Fact>
    Public Sub RightDragPansTheCanvasAndHoldsBackTheMenu()
        Dim Canvas = NewCanvas()
        Dim StartX = Canvas.CanvasStartX
        Drag(Canvas, MouseButtons.Right, 100, 100, 130, 95, 160, 90)
        ' The pan follows the mouse one pixel for one pixel: x goes from 100 to 160, so the origin
        ' moves 60. Both pan flags must be clear once the drag ends.
        Assert.Equal(StartX + 60, Canvas.CanvasStartX)
        Assert.False(Canvas.PanActivated Or Canvas.RightMousePanJustOccured)
    End Sub

    <Fact>
    Public Sub PasteAtClickPlacesTheCopyAtTheMouse()
        Dim Canvas = NewCanvas()
        DrawLine(Canvas)
        Click(Canvas, 200, 100)
        StartUp.MyTopForm.CopyGraphics()
        StartUp.MyTopForm.PasteAtMouseClickMenuItem.PerformClick()
        Click(Canvas, 400, 300)
        Assert.Equal(2, Canvas.MyGraphicObjects.Count)
        ' The copy is placed with its first point at the click and keeps its shape, so the offsets
        ' (200,0) and (200,100) from the first point carry over.
        AssertPoints({Design(Canvas, 400, 300), Design(Canvas, 600, 300), Design(Canvas, 600, 400)}, Canvas.MyGraphicObjects.Last.PathPoints)

        StartUp.MyTopForm.CopyStichesMenu.PerformClick()
        Dim Stitches = StartUp.MyTopForm.CopiedStitches.Count
        StartUp.MyTopForm.PasteStitchesToNewPathAtMouseClickMenu.PerformClick()
        Click(Canvas, 50, 50)
        ' Pasting stitches to a new path makes one path point per copied stitch, starting at the
        ' click.
        Assert.Equal(Stitches, Canvas.MyGraphicObjects.Last.PathPoints.Count)
        AssertPoints({Design(Canvas, 50, 50)}, {Canvas.MyGraphicObjects.Last.PathPoints(0)})
    End Sub

    <Fact>
    Public Sub CutAndPasteKeepTheStitchOrder()
        Dim Canvas = NewCanvas()
        For Each Y In {20, 220, 420}
            Draw(Canvas, "Single", False, New PointF(0, Y), New PointF(100, Y))
        Next
        StartUp.MyTopForm.SelectAllMenuItem.PerformClick()
        StartUp.MyTopForm.CutMenu.PerformClick()
        StartUp.MyTopForm.PasteMenu.PerformClick()
        ' Each pasted object lands 20 units lower than its original, for example 20 becomes 40,
        ' and the three keep their original order.
        Assert.Equal({40.0F, 240.0F, 440.0F}, Canvas.MyGraphicObjects.Select(Function(G) G.PathPoints(0).Y))
    End Sub

    <Fact>
    Public Sub AHandleMissLeavesTheHitTestOutputsAlone()
        Dim Canvas = NewCanvas()
        DrawLine(Canvas)
        Click(Canvas, 200, 100)
        ' The outputs are seeded with 7 and True so the asserts can tell which ones the hit test
        ' wrote.
        Dim Curve = 7, Child = 7, Handle = 7, IsChild = True
        ' Screen (300,200) is the line's third click, so it hits handle 2 of object 0, and that
        ' handle is not on a child.
        Canvas.CurrentMousePoint = New PointF(300, 200)
        Assert.True(Canvas.IsOverWhichCurveAndHandle(Canvas, Curve, Child, Handle, IsChild))
        Assert.Equal({0, 2}, {Curve, Handle})
        Assert.False(IsChild)
        Canvas.CurrentMousePoint = New PointF(250, 250)
        ' On a miss the call returns False and writes nothing: the values from the previous hit
        ' and the seeded Child 7 stay.
        Assert.False(Canvas.IsOverWhichCurveAndHandle(Canvas, Curve, Child, Handle, IsChild))
        Assert.Equal({0, 7, 2}, {Curve, Child, Handle})
    End Sub

End Class
