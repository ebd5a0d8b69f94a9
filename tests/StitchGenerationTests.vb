''' <summary>
''' Builds objects on a new document, turns them into each stitch type through the property grid,
''' and checks the stitch points generated, often to exact coordinates. ClickAt and SetProperty
''' drive the canvas and grid as the user does. SetProperty clears every selection and selects one
''' object before changing its row, so the grid applies the value to that object alone. Rounded
''' makes generated floats comparable, and DistanceToLine measures how far stitches lie from a
''' reference polyline for satin and cutwork. Two-click menu tools (underlay, holes, added graphics)
''' are clicked on the object being changed first, then on the other object.
''' </summary>
Public Class StitchGenerationTests

    ' A left click on the canvas at design point (X, Y), as the mouse gives it.
    Private Sub ClickAt(Canvas As CanvasControl, X As Single, Y As Single)
        ' Design coordinates become control pixels as CanvasStartX + X × CurrentZoomValue (and the
        ' same for Y), rounded by CInt. The move is raised first so the canvas has the pointer
        ' over the point before the press, as with a real click.
        Dim Args As New MouseEventArgs(MouseButtons.Left, 1, CInt(Canvas.CanvasStartX + X * Canvas.CurrentZoomValue), CInt(Canvas.CanvasStartY + Y * Canvas.CurrentZoomValue), 0)
        For Each Name In {"MouseMove", "MouseDown", "MouseUp"}
            Raise(Canvas, Name, Args)
        Next
    End Sub

    ' G alone selected, and its grid row Name given Value as the user enters it.
    Private Sub SetProperty(G As GraphicOject, Name As String, Value As Object)
        Dim Canvas = StartUp.MyNewCurrentDocument.MyCanvasControl
        For Each Other In Canvas.MyGraphicObjects
            Other.Selected = False
        Next
        Canvas.SelectItems(Canvas.MyGraphicObjects.IndexOf(G))
        Change(Row(Name), Value)
    End Sub

    Private Function Rounded(Points As IEnumerable(Of PointF)) As List(Of PointF)
        ' PointF equality is exact, so generated values are rounded to one decimal first; 29.99998
        ' becomes 30.
        Return Points.Select(Function(P) New PointF(CSng(Math.Round(P.X, 1)), CSng(Math.Round(P.Y, 1)))).ToList()
    End Function

    Private Function Reversed(Points As List(Of PointF)) As List(Of PointF)
        ' Enumerable.Reverse is called by name because List.Reverse reverses in place and returns
        ' nothing. This way Run and Ends stay unchanged for the next comparison.
        Return Enumerable.Reverse(Points).ToList()
    End Function

    ' Every line type on a straight line 300 long with stitches of 30: the stitch points each type
    ' is made of.
    <Theory>
    <InlineData("Single", 11)>
    <InlineData("Double", 22)>
    <InlineData("Triple", 31)>
    <InlineData("Quad", 44)>
    <InlineData("AsDrawnSingle", 2)>
    <InlineData("AsDrawnDouble", 4)>
    <InlineData("AsDrawnTriple", 4)>
    <InlineData("AsDrawnQuad", 8)>
    <InlineData("Chain", 41)>
    <InlineData("Hand", 71)>
    <InlineData("Wide", 71)>
    <InlineData("Jump", 2)>
    Public Sub EachLineTypeMakesItsStitches(Type As String, Count As Integer)
        Dim Canvas = NewDocument().MyCanvasControl
        Dim G = Draw(Canvas, "Single", False, New PointF(0, 0), New PointF(300, 0))
        ' For Jump, LockAtStart is set first, yet the expected stitches are still just the two end
        ' points.
        If Type = "Jump" Then SetProperty(G, "LockAtStart", True)
        SetProperty(G, "Type", Type)
        Dim S = Rounded(G.StichLinePoints)
        ' Counts for a length of 300 at 30: Single 300/30 + 1 = 11; Double 11 out and 11 back =
        ' 22; Triple 1 + 3 × 10 = 31; Quad 4 × 11 = 44; Chain 1 + 4 × 10 = 41; Hand and Wide 1 + 7
        ' × 10 = 71.
        Assert.Equal(Count, S.Count)
        ' The expected run is 11 points from (0,0) to (300,0), 30 apart.
        Dim Run = Enumerable.Range(0, 11).Select(Function(k) New PointF(30 * k, 0)).ToList()
        Dim Ends = Rounded(G.PathPoints)
        ' The distinct Y values of all stitches, sorted, give the side offsets of the types that
        ' leave the line.
        Dim Offsets = S.Select(Function(P) P.Y).Distinct().OrderBy(Function(Y) Y).ToList()
        Select Case Type
            Case "Single"
                Assert.Equal(Run, S)
            Case "Double"
                Assert.Equal(Run.Concat(Reversed(Run)), S)
            Case "Triple"
                ' Each length is sewn forward, back and forward again: 0, 30, 0, 30, 60, 30, 60,
                ' and so on.
                Assert.Equal({Run(0)}.Concat(Enumerable.Range(1, 10).SelectMany(Function(k) {Run(k), Run(k - 1), Run(k)})), S)
            Case "Quad"
                Assert.Equal(Run.Concat(Reversed(Run)).Concat(Run).Concat(Reversed(Run)), S)
            Case "AsDrawnSingle", "Jump"
                Assert.Equal(Ends, S)
            Case "AsDrawnDouble"
                Assert.Equal(Ends.Concat(Reversed(Ends)), S)
            Case "AsDrawnTriple"
                ' With ends (0,0) and (300,0), this is (0,0), (300,0), (0,0), (300,0).
                Assert.Equal({Ends(0), Ends(1), Ends(0), Ends(1)}, S)
            Case "AsDrawnQuad"
                Assert.Equal(Ends.Concat(Reversed(Ends)).Concat(Ends).Concat(Reversed(Ends)), S)
            Case "Chain"
                ' Forward a length, back to a loop stitch half a length off each side, forward.
                Assert.Equal({Run(0), Run(1), New PointF(0, -15), New PointF(0, 15), Run(1), Run(2)}, S.Take(6))
                Assert.Equal({-15.0F, 0, 15}, Offsets)
            Case "Hand"
                ' Hand and Wide are checked by their first stitches and their three Y levels, 5
                ' and 7.5 either side of the line.
                Assert.Equal({Run(0), New PointF(25, 0), New PointF(5, -5), New PointF(25, -5)}, S.Take(4))
                Assert.Equal({-5.0F, 0, 5}, Offsets)
            Case "Wide"
                Assert.Equal({Run(0), Run(1), New PointF(0, -7.5F), New PointF(30, -7.5F)}, S.Take(4))
                Assert.Equal({-7.5F, 0, 7.5F}, Offsets)
        End Select
        ' No type sews past the end of the line at X = 300.
        Assert.Equal(300.0F, S.Max(Function(P) P.X))
    End Sub

    ' A closed square is sewn, and cut, as the same square drawn back to its first point: its
    ' closing side too, at the stitch length of the others.
    <Theory>
    <InlineData("Single")>
    <InlineData("Double")>
    <InlineData("Chain")>
    <InlineData("Cutwork")>
    Public Sub AClosedShapeIsSewnAlongItsClosingSide(Type As String)
        Dim Canvas = NewDocument().MyCanvasControl
        Dim Square = {New PointF(0, 0), New PointF(200, 0), New PointF(200, 200), New PointF(0, 200)}
        Dim Closed = Draw(Canvas, "Single", True, Square)
        ' The open copy repeats the first point at its end, so its last side (0,200) to (0,0) is
        ' drawn explicitly.
        Dim Open = Draw(Canvas, "Single", False, Square.Concat({Square(0)}).ToArray())
        SetProperty(Closed, "Type", Type)
        SetProperty(Open, "Type", Type)
        ' For Cutwork the stitches are compared on child 0, not on the object itself.
        Dim Stitches = Function(G As GraphicOject) If(Type = "Cutwork", G.ChildGraphic(0), G).StichLinePoints
        Assert.Equal(Stitches(Open), Stitches(Closed))
    End Sub

    <Fact>
    Public Sub LockStitchesAndAnUnderlayAreSewnWhenSetAndTheUnderlayCanBeRemoved()
        Dim Canvas = NewDocument().MyCanvasControl
        Dim G = Draw(Canvas, "Single", False, New PointF(0, 0), New PointF(300, 0))
        ' The second line, 50 below, becomes G's underlay.
        Draw(Canvas, "Single", False, New PointF(0, 50), New PointF(300, 50))
        SetProperty(G, "LockAtStart", True)
        SetProperty(G, "LockAtEnd", True)
        ' Underlay takes two clicks, G first and then the line to lay under it. The second line
        ' then leaves the list, so the count is 1.
        StartUp.MyTopForm.AddUnderlayMenu.PerformClick()
        ClickAt(Canvas, 150, 0)
        ClickAt(Canvas, 150, 50)
        Assert.Equal(1, Canvas.MyGraphicObjects.Count)
        Dim S = Rounded(G.StichLinePoints)
        ' Sewing starts on the underlay, with a lock of two 10-long back-and-forths at (0,50), and
        ' then runs on at 30.
        Assert.Equal({New PointF(0, 50), New PointF(10, 50), New PointF(0, 50), New PointF(10, 50), New PointF(0, 50), New PointF(30, 50)}, S.Take(6))
        ' The lock at G's end goes back 10 to (290,0) twice and finishes at (300,0).
        Assert.Equal({New PointF(300, 0), New PointF(290, 0), New PointF(300, 0), New PointF(290, 0), New PointF(300, 0)}, S.Skip(S.Count - 5))

        StartUp.MyTopForm.RemoveUnderlayMenu.PerformClick()
        ClickAt(Canvas, 150, 0)
        ' Without the underlay there are 11 run stitches plus 4 added by each of the two locks: 11
        ' + 8 = 19.
        Assert.Equal(11 + 8, G.StichLinePoints.Count)
        Assert.Empty(G.ChildGraphic)
    End Sub

    ' Distance from P to the nearest segment of the polyline.
    Private Function DistanceToLine(P As PointF, Line As PointF()) As Double
        ' With fewer than two points, no segment is measured and Double.MaxValue is returned.
        Dim Best = Double.MaxValue
        For k = 1 To Line.Length - 1
            Dim A = Line(k - 1), B = Line(k)
            Dim L2 = (B.X - A.X) ^ 2 + (B.Y - A.Y) ^ 2
            ' T is where P projects onto AB, as a fraction of its length, clamped to 0..1 so the
            ' nearest point stays on the segment; a zero-length segment uses A. For P (5,5), A
            ' (0,0), B (10,0): L2 = 100, T = 50/100 = 0.5, distance 5.
            Dim T = If(L2 = 0, 0, Math.Max(0, Math.Min(1, ((P.X - A.X) * (B.X - A.X) + (P.Y - A.Y) * (B.Y - A.Y)) / L2)))
            Best = Math.Min(Best, Math.Sqrt((P.X - A.X - T * (B.X - A.X)) ^ 2 + (P.Y - A.Y - T * (B.Y - A.Y)) ^ 2))
        Next
        Return Best
    End Function

    <Fact>
    Public Sub SatinSewsBetweenRailsOffsetFromThePathOrDrawnByHand()
        Dim Canvas = NewDocument().MyCanvasControl
        Canvas.CreateNewGraphObject()
        With Canvas.MyCurrentGraphObject
            .PathPoints.AddRange({New PointF(0, 0), New PointF(100, -60), New PointF(200, -60), New PointF(300, 0)})
            .PointTypes.AddRange({"EndPoint", "ControlPoint", "ControlPoint", "EndPoint"})
        End With
        ' The object is built point by point as one cubic Bezier. It is finished in Creating mode,
        ' after which it is the last object in the list.
        Canvas.CurrentMode = "Creating"
        StartUp.MyTopForm.DoneDrawingAddGraphicToList()
        Dim G = Canvas.MyGraphicObjects.Last
        Dim Path As New Drawing2D.GraphicsPath
        Path.AddBezier(G.PathPoints(0), G.PathPoints(1), G.PathPoints(2), G.PathPoints(3))
        ' Flatten changes a path in place, so the clone is flattened at the object's own
        ' CurveCloseness while Path becomes a fine reference curve at 0.1.
        Dim Polyline = CType(Path.Clone(), Drawing2D.GraphicsPath)
        Polyline.Flatten(New Drawing2D.Matrix, G.CurveCloseness)
        Path.Flatten(New Drawing2D.Matrix, 0.1)
        SetProperty(G, "Type", "Satin")
        ' "Curve": the rails are curves (their control points offset too) about 20 off the path.
        Assert.Equal(G.PointTypes, G.ChildGraphic(0).PointTypes)
        Assert.InRange(G.StichLinePoints.Count, 160, 185)
        Assert.All(G.StichLinePoints, Sub(P) Assert.InRange(DistanceToLine(P, Path.PathPoints), 18.5, 21.5))
        SetProperty(G, "SatinEditType", "Line")
        ' In Line mode every point of rail 1 is an end point, and the stitches are measured
        ' against the path flattened at CurveCloseness, within 0.1 of 20.
        Assert.All(G.ChildGraphic(1).PointTypes, Sub(T) Assert.Equal("EndPoint", T))
        Assert.All(G.StichLinePoints, Sub(P) Assert.InRange(DistanceToLine(P, Polyline.PathPoints), 19.9, 20.1))

        ' A closed square: the inside rail 10 in from it, the outside rail 30 out, stitched in pairs
        ' inside then outside, back to where they began.
        Dim C = Draw(Canvas, "Single", True, New PointF(0, 0), New PointF(200, 0), New PointF(200, 200), New PointF(0, 200))
        SetProperty(C, "Type", "Satin")
        SetProperty(C, "SatinWidthInside", 10.0F)
        SetProperty(C, "SatinWidthOutside", 30.0F)
        Dim S = Rounded(C.StichLinePoints)
        ' The first pair joins the inside corner (10,10) to the outside corner (−30,−30), 10 in
        ' and 30 out from (0,0). The next inside stitch is at (12.8,10).
        Assert.Equal({New PointF(10, 10), New PointF(-30, -30), New PointF(12.8F, 10)}, S.Take(3))
        ' The last two stitches repeat the first two, closing the loop.
        Assert.Equal(S.Take(2), S.Skip(S.Count - 2))
        ' Even-indexed stitches are on the inside rail, inside the square shrunk by 10 on every
        ' side.
        Assert.All(S.Where(Function(P, k) k Mod 2 = 0), Sub(P) Assert.True(P.X >= 10 And P.X <= 190 And P.Y >= 10 And P.Y <= 190))

        ' By hand: an edited rail is kept, and the stitches follow it.
        SetProperty(C, "Manual", True)
        ' Rail 0 is moved 5 down by hand. After UpdateUndoBuffer the first stitch follows it to
        ' (10,15), while the outside point (−30,−30) stays.
        C.ChildGraphic(0).PathPoints = C.ChildGraphic(0).PathPoints.Select(Function(P) New PointF(P.X, P.Y + 5)).ToList()
        Canvas.UpdateUndoBuffer()
        Assert.Equal({New PointF(10, 15), New PointF(-30, -30)}, Rounded(C.StichLinePoints.Take(2)))
    End Sub

    ' A satin of two clicks in one place: its rails have no length, and it is sewn with a pair or
    ' two, not without end.
    <Fact>
    Public Sub SatinOfASinglePlaceEndsWithAFewStitches()
        Dim Canvas = NewDocument().MyCanvasControl
        Dim G = Draw(Canvas, "Single", False, New PointF(50, 50), New PointF(50, 50))
        SetProperty(G, "Type", "Satin")
        Assert.InRange(G.StichLinePoints.Count, 2, 4)
    End Sub

    <Fact>
    Public Sub SwapInsideOutsideSatinLinesSwapsTheRailsAndWidths()
        Dim Canvas = NewDocument().MyCanvasControl
        Dim G = Draw(Canvas, "Single", False, New PointF(0, 0), New PointF(300, 0))
        SetProperty(G, "Type", "Satin")
        SetProperty(G, "SatinWidthInside", 10.0F)
        SetProperty(G, "SatinWidthOutside", 30.0F)
        ' Before the swap, the first pair lies 10 to one side and 30 to the other of the start
        ' (0,0).
        Assert.Equal({New PointF(0, 10), New PointF(0, -30)}, Rounded(G.StichLinePoints.Take(2)))
        StartUp.MyTopForm.SwapInsideOutsideSatinLineMenu.PerformClick()
        Assert.Equal("ReverseInsideOutside", Canvas.CurrentMode)
        ' The click on the object in this mode swaps the rails, so the first pair now starts on
        ' the 30 side. The widths read −30 inside and −10 outside.
        ClickAt(Canvas, 150, 0)
        Assert.Equal({New PointF(0, -30), New PointF(0, 10)}, Rounded(G.StichLinePoints.Take(2)))
        Assert.Equal({-30.0F, -10.0F}, {G.SatinWidthInside, G.SatinWidthOutside})
    End Sub

    <Fact>
    Public Sub FillSewsColumnsOverItsRegionLessItsHoleAndWithItsAddedGraphic()
        Dim Canvas = NewDocument().MyCanvasControl
        ' A 200 square, a 40 square in its middle that becomes the hole, and a 60 by 50 box on its
        ' right side that is added.
        Dim G = Draw(Canvas, "Single", True, New PointF(0, 0), New PointF(200, 0), New PointF(200, 200), New PointF(0, 200))
        Draw(Canvas, "Single", True, New PointF(80, 80), New PointF(120, 80), New PointF(120, 120), New PointF(80, 120))
        Draw(Canvas, "Single", True, New PointF(200, 50), New PointF(260, 50), New PointF(260, 100), New PointF(200, 100))
        SetProperty(G, "Type", "Fill")
        ' With AddStitchesToLines off, the distinct X values can be compared to the fill columns
        ' alone.
        SetProperty(G, "AddStitchesToLines", False)
        Dim Columns = G.StichLinePoints.Select(Function(P) P.X).Distinct().OrderBy(Function(X) X).ToList()
        ' There are 100 columns 2 apart at X = 1, 3, ..., 199, none on the edges 0 and 200.
        Assert.Equal(Enumerable.Range(0, 100).Select(Function(k) CSng(1 + 2 * k)), Columns)
        ' Before the hole is added, the fill covers the middle square.
        Assert.Contains(G.StichLinePoints, Function(P) P.X > 82 And P.X < 118 And P.Y > 82 And P.Y < 118)

        StartUp.MyTopForm.AddHoleToolStripMenu.PerformClick()
        ' For Add Hole, the fill is clicked first at its top edge, then the hole at its left edge
        ' (80,100).
        ClickAt(Canvas, 100, 0)
        Assert.StartsWith("Add Hole: now", StartUp.MyTopForm.InstructionStatusBar.Text)
        ClickAt(Canvas, 80, 100)
        StartUp.MyTopForm.AddGraphicMenu.PerformClick()
        ClickAt(Canvas, 100, 0)
        ' For Add Graphic, the fill is clicked and then the box at its right edge (260,75). Both
        ' clicked objects leave the list, so the count is 1, and the fill then has 2 sections.
        ClickAt(Canvas, 260, 75)
        Assert.Equal(1, Canvas.MyGraphicObjects.Count)
        Assert.DoesNotContain(G.StichLinePoints, Function(P) P.X > 82 And P.X < 118 And P.Y > 82 And P.Y < 118)
        Assert.Contains(G.StichLinePoints, Function(P) P.X > 240 And P.Y > 50 And P.Y < 100)
        Assert.Equal(2, G.SectionOrdering.Count)

        ' Angle and spacing from the grid: at 90° the columns run across, 4 apart.
        SetProperty(G, "Angle", 90.0F)
        SetProperty(G, "Spacing", 4.0F)
        Dim Rows = G.StichLinePoints.Select(Function(P) CSng(Math.Round(P.Y))).Distinct().OrderBy(Function(Y) Y).ToList()
        ' The Y values are rounded to whole numbers, and each row is compared with the row before
        ' it; every gap is 4.
        Assert.All(Rows.Skip(1).Select(Function(Y, k) Y - Rows(k)), Sub(D) Assert.Equal(4.0F, D))

        ' Remove Hole: the hole under the mouse becomes an object again.
        StartUp.MyTopForm.RemoveHoleToolStripMenu.PerformClick()
        ' A click at the hole's centre picks it.
        ClickAt(Canvas, 100, 100)
        Assert.Equal(2, Canvas.MyGraphicObjects.Count)
        ' The hole comes back as object 1, no longer a hole, and the fill covers the middle again.
        Assert.False(Canvas.MyGraphicObjects(1).IsHole)
        Assert.Contains(G.StichLinePoints, Function(P) P.X > 82 And P.X < 118 And P.Y > 82 And P.Y < 118)
    End Sub

    <Fact>
    Public Sub FillSectionsAreReorderedReversedAndCombinedInSectionSorting()
        Dim Canvas = NewDocument().MyCanvasControl
        Dim G = Draw(Canvas, "Single", True, New PointF(0, 0), New PointF(200, 0), New PointF(200, 200), New PointF(0, 200))
        Draw(Canvas, "Single", True, New PointF(80, 80), New PointF(120, 80), New PointF(120, 120), New PointF(80, 120))
        SetProperty(G, "Type", "Fill")
        StartUp.MyTopForm.AddHoleToolStripMenu.PerformClick()
        ClickAt(Canvas, 100, 0)
        ClickAt(Canvas, 80, 100)
        ' The order is set to Manual, and the first stitch is then in section 0.
        SetProperty(G, "EditFillOrder", "Manual")
        Assert.Equal(0, G.StitchLineInfo(0).SectionID)
        ' This is set out of range before the dialog opens, so the check after Show proves the
        ' dialog resets it to 0.
        G.CurrentTopOfGridItem = G.SectionOrdering.Count
        Using Sorting As New SectionSorting
            Sorting.Show()
            Assert.Equal(0, G.CurrentTopOfGridItem)
            Dim Grid = Sorting.SectionsDataGridView
            ' Clicking column 4 of row 0 turns that section to Reverse, and Down moves it to row
            ' 1. The grid then reads sections 1, 0 with directions Forward, Reverse.
            Raise(Grid, "CellClick", New DataGridViewCellEventArgs(4, 0))
            Sorting.DownButton.PerformClick()
            Assert.Equal({1, 0}, {CInt(Grid(1, 0).Value), CInt(Grid(1, 1).Value)})
            Assert.Equal({"Forward", "Reverse"}, {Grid(4, 0).Value, Grid(4, 1).Value})
            ' Update applies the order: sewing starts in section 1. SectionOrdering(0) carries the
            ' reversal of section 0, even though section 0 is now sewn second.
            Sorting.UpdateButton.PerformClick()
        End Using
        Assert.Equal(1, G.StitchLineInfo(0).SectionID)
        Assert.Equal({True, False}, {G.SectionOrdering(0).IsStartStopReversed, G.SectionOrdering(1).IsStartStopReversed})

        Using Sorting As New SectionSorting
            Sorting.Show()
            ' In combine mode the two rows are clicked in turn. The result is 0:1, one section
            ' remains, and every stitch is in section 0.
            Sorting.CombineSectionsButton.PerformClick()
            Raise(Sorting.SectionsDataGridView, "CellClick", New DataGridViewCellEventArgs(1, 1))
            Raise(Sorting.SectionsDataGridView, "CellClick", New DataGridViewCellEventArgs(1, 0))
        End Using
        Assert.Equal("0:1", G.CombineSections)
        Assert.Equal(1, G.SectionOrdering.Count)
        Assert.All(G.StitchLineInfo, Sub(I) Assert.Equal(0, I.SectionID))
    End Sub

    <Fact>
    Public Sub FillPatternTilesItsGridPointsAndTakesPointsEditedByHand()
        Dim Canvas = NewDocument().MyCanvasControl
        Dim G = Draw(Canvas, "Single", True, New PointF(60, 60), New PointF(90, 60), New PointF(90, 90), New PointF(60, 90))
        SetProperty(G, "Type", "FillPattern")
        SetProperty(G, "Offset", 50)
        ' Odd columns move 50 down, kept within the grid's last row.
        Assert.Equal(99.0F, G.StichObjectPoints.Max(Function(P) P.Y))
        ' The pattern points are laid down 25 times over the region, so there are 25 times as many
        ' stitches as pattern points.
        Assert.Equal(25 * G.StichObjectPoints.Count, G.StichLinePoints.Count)
        Using Dialog As New EditPatternPointsDialog
            Dialog.Show()
            ' Blackening cell (5,7) adds the pattern point (5,7); Update applies it and sets
            ' FillState to Manual.
            Dialog.FillPointsDataGridView(5, 7).Style.BackColor = Color.Black
            Dialog.UpdateButton.PerformClick()
        End Using
        Assert.Equal("Manual", G.FillState)
        Assert.Contains(New PointF(5, 7), G.StichObjectPoints)
        ' One copy appears at (105,−193), which is (5,7) moved by (100,−200).
        Assert.Contains(New PointF(105, -193), G.StichLinePoints)
        Assert.Equal(25 * G.StichObjectPoints.Count, G.StichLinePoints.Count)
        ' Each stitch has its own StitchLineInfo entry.
        Assert.Equal(G.StichLinePoints.Count, G.StitchLineInfo.Count)
    End Sub

    ' A letter of a lettering file: one stroke sewn as drawn, its stitches stored with it.
    Private Function Letter(ID As String, ParamArray Points() As PointF) As GraphicOject
        Dim Stroke As New GraphicOject
        Stroke.InitializeComponents()
        Stroke.SetToDefaults()
        Stroke.TypeOfStichLine = "AsDrawnSingle"
        Stroke.PathPoints.AddRange(Points)
        Stroke.PointTypes.AddRange(Points.Select(Function(P) "EndPoint"))
        ' The stroke's stitch points are its drawn points themselves, and the stroke is the
        ' letter's only child.
        Stroke.StichLinePoints.AddRange(Points)
        Dim Font As New GraphicOject
        Font.InitializeComponents()
        Font.SetToDefaults()
        Font.TypeOfStichLine = "EmbroideryFont"
        Font.LetterID = ID
        Font.ChildGraphic.Add(Stroke)
        Return Font
    End Function

    <Fact>
    Public Sub LetteringSewsTheLettersOfAFileAlongThePathAtTheirScale()
        Dim FontFile = Path.Combine(TempFolder, "Font.ewlet")
        Using Stream As New FileStream(FontFile, FileMode.Create)
            ' The font file is a binary-serialized list of letter objects: an A 40 wide with a
            ' peak 60 up, and a space whose stroke is 30 long.
            Call New Runtime.Serialization.Formatters.Binary.BinaryFormatter().Serialize(Stream, New List(Of GraphicOject) From {
                Letter("A", New PointF(0, 0), New PointF(20, -60), New PointF(40, 0)), Letter(" ", New PointF(0, 0), New PointF(30, 0))})
        End Using
        Dim Canvas = NewDocument().MyCanvasControl
        Dim G = Draw(Canvas, "Single", False, New PointF(0, 0), New PointF(500, 0))
        SetProperty(G, "Type", "Lettering")
        SetProperty(G, "LetteringFilename", FontFile)
        SetProperty(G, "LetteringText", "A A")
        ' Letters follow each other along the path. The first A spans 0 to 40, the space takes 30,
        ' and the second A spans 70 to 110; no separate points appear for the space.
        Assert.Equal({New PointF(0, 0), New PointF(20, -60), New PointF(40, 0), New PointF(70, 0), New PointF(90, -60), New PointF(110, 0)}, Rounded(G.StichLinePoints))
        SetProperty(G, "LetteringScale", 2.0F)
        ' At scale 2 every size doubles: A spans 80 and the space 60, so the second A starts at
        ' 140.
        Assert.Equal({New PointF(0, 0), New PointF(40, -120), New PointF(80, 0), New PointF(140, 0), New PointF(180, -120), New PointF(220, 0)}, Rounded(G.StichLinePoints))
    End Sub

    <Fact>
    Public Sub CutworkCutsWithTwoNeedlesOrWithTheNeedleOfEachDirection()
        Dim Canvas = NewDocument().MyCanvasControl
        ' Segments at 0°, 45°, 67.6° and 135°, 100 long each.
        Dim V As New List(Of PointF) From {New PointF(0, 0), New PointF(100, 0)}
        For Each Angle In {45, 67.6, 135}
            ' Each vertex is the previous one plus 100 in the segment's direction, with the angle
            ' converted to radians.
            V.Add(New PointF(CSng(V.Last.X + 100 * Math.Cos(Angle * Math.PI / 180)), CSng(V.Last.Y + 100 * Math.Sin(Angle * Math.PI / 180))))
        Next
        Dim G = Draw(Canvas, "Single", False, V.ToArray())
        SetProperty(G, "Type", "Cutwork")
        ' With the default cutter setting there are two children with identical stitches, 132 to
        ' 134 points along the 400 total.
        Assert.Equal(2, G.ChildGraphic.Count)
        Assert.Equal(G.ChildGraphic(0).StichLinePoints, G.ChildGraphic(1).StichLinePoints)
        Assert.InRange(G.ChildGraphic(0).StichLinePoints.Count, 132, 134)
        SetProperty(G, "NumberOfCutters", "4 Cutwork Needles")
        Dim OnSegment = Function(P As PointF, k As Integer) Math.Abs(DistanceToLine(P, {V(k), V(k + 1)})) < 0.1
        ' With four needles, each segment goes to one child by its direction: 0° to child 1, 45°
        ' to 2, 67.6° to 3 and 135° to 0. Each child has 32 to 35 points, all within 0.1 of its
        ' segment.
        For Each Needle In {New With {.Child = 1, .Segment = 0}, New With {.Child = 2, .Segment = 1}, New With {.Child = 3, .Segment = 2}, New With {.Child = 0, .Segment = 3}}
            Assert.InRange(G.ChildGraphic(Needle.Child).StichLinePoints.Count, 32, 35)
            Assert.All(G.ChildGraphic(Needle.Child).StichLinePoints, Sub(P) Assert.True(OnSegment(P, Needle.Segment)))
        Next
    End Sub

    <Fact>
    Public Sub StitchPatternRepeatsPastedStitchesAlongThePath()
        Dim Canvas = NewDocument().MyCanvasControl
        Dim Pattern = Draw(Canvas, "Single", False, New PointF(0, 0), New PointF(10, -10), New PointF(20, 0))
        SetProperty(Pattern, "Type", "AsDrawnSingle")
        ' The pattern's stitches are copied first, then pasted onto G, which SetProperty has left
        ' as the only selected object.
        StartUp.MyTopForm.CopyStichesMenu.PerformClick()
        Dim G = Draw(Canvas, "Single", False, New PointF(0, 100), New PointF(200, 100))
        SetProperty(G, "Type", "StitchPattern")
        StartUp.MyTopForm.PasteStichesToStichObjectMenu.PerformClick()
        Dim S = Rounded(G.StichLinePoints)
        ' The 20-wide pattern repeats along the 200 line: 10 copies of 2 new points each, plus the
        ' start, give 21. The peaks are 10 up, at (10,90), (30,90) and onward.
        Assert.Equal(21, S.Count)
        Assert.Equal({New PointF(0, 100), New PointF(10, 90), New PointF(20, 100), New PointF(30, 90)}, S.Take(4))
        Assert.Equal(New PointF(200, 100), S.Last)
    End Sub

End Class
