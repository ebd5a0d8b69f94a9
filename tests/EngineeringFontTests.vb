' The Engineering menu: building and editing lettering fonts (.ewlet) in EngineeringMode.
Public Class EngineeringFontTests
    Implements IDisposable

    Private ReadOnly Canvas As CanvasControl

    Public Sub New()
        Security.EngineeringMode = True
        Canvas = NewDocument().MyCanvasControl
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Security.EngineeringMode = False
    End Sub

    ' An AsDrawnSingle stroke through the points (X, Y, X, Y, ...) in the current document,
    ' selected as a click on its thumbnail row does; its stitches come with the next redraw.
    Private Function AddStroke(ParamArray XY As Single()) As GraphicOject
        Dim Stroke As New GraphicOject
        Stroke.InitializeComponents()
        Stroke.SetToDefaults()
        Stroke.TypeOfStichLine = "AsDrawnSingle"
        For I = 0 To XY.Length - 1 Step 2
            Stroke.PathPoints.Add(New PointF(XY(I), XY(I + 1)))
            Stroke.PointTypes.Add("EndPoint")
            Stroke.NodeSnaps.Add(New NodeSnapsClass)
        Next
        StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Add(Stroke)
        StartUp.MyNewCurrentDocument.MyCanvasControl.SelectItems(StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Count - 1)
        Return Stroke
    End Function

    ' Add Font over new strokes, with nothing else selected.
    Private Function AddLetter(ParamArray Strokes As Single()()) As GraphicOject
        For Each G In Canvas.MyGraphicObjects
            G.Selected = False
        Next
        For Each XY In Strokes
            AddStroke(XY)
        Next
        StartUp.MyTopForm.AddFontToolStripMenuItem.PerformClick()
        Return Canvas.MyGraphicObjects.Last
    End Function

    <Fact>
    Public Sub AFontOfTwoLettersIsBuiltEditedSavedAndLaysOutAB()
        Dim FontDocument = StartUp.MyNewCurrentDocument
        Dim A = AddLetter({0, 0, 40, -100, 80, 0})
        Change(Row("LetterID"), "A")
        Dim B = AddLetter({0, 0, 0, -100, 50, -100})
        Change(Row("LetterID"), "B")
        Assert.Equal(2, Canvas.MyGraphicObjects.Count)
        Assert.Equal("EmbroideryFont", B.TypeOfStichLine)
        Assert.Equal("A", A.LetterID)

        ' A's stroke opens in a letter document, which gets the cross bar, drawn right to left.
        B.Selected = False
        A.Selected = True
        StartUp.MyTopForm.EditSelectedLetterToolStripMenuItem.PerformClick()
        Dim LetterDocument = StartUp.MyNewCurrentDocument
        Assert.True(LetterDocument.EditingLetter)
        Assert.Equal(80, LetterDocument.MyCanvasControl.MyGraphicObjects.Single.PathPoints.Last.X)
        AddStroke(60, -50, 20, -50)
        StartUp.MyTopForm.SaveEditsToSelectedLetterToolStripMenuItem.PerformClick()
        Assert.Equal(2, A.ChildGraphic.Count)
        LetterDocument.Close()

        ' A ends at X 20 but reaches X 80, so the next letter starts 60 after A's last stitch.
        StartUp.MyNewCurrentDocument = FontDocument
        StartUp.MyTopForm.SetEndOffsetToolStripMenuItem.PerformClick()
        Assert.Equal(60, A.TextEndOffset)
        Dim FontFile = Path.Combine(TestHost.TempFolder, "Font.ewlet")
        Assert.True(StartUp.MyTopForm.Save(FontFile))

        Dim LetteringDocument = NewDocument()
        Dim Lettering = AddStroke(0, 0, 1000, 0)
        Change(Row("Type"), "Lettering")
        Change(Row("LetteringFilename"), FontFile)
        Change(Row("LetteringText"), "AB")
        ' The change's undo step redraws the object, which lays the text along its line: A's
        ' three and two stitches, then B's three moved to start at X 80.
        Assert.Equal(8, Lettering.StichLinePoints.Count)
        Assert.Equal(20, Lettering.StichLinePoints(4).X, 3)
        Assert.Equal(80, Lettering.StichLinePoints(5).X, 3)
        Assert.Equal(130, Lettering.StichLinePoints(7).X, 3)
        Assert.Equal(-100, Lettering.StichLinePoints(7).Y, 3)
    End Sub

    ' A letter such as "-" or "I", whose stitches lie on one straight line, has a thumbnail too.
    <Fact>
    Public Sub AddFontOfStrokesOnOneLineRefreshesTheThumbnails()
        For Each X In {0, 50, 100, 150, 200}
            Draw(Canvas, "Single", False, New PointF(X, 0), New PointF(X + 40, 0))
        Next
        Canvas.SelectItems(0)
        Canvas.SelectItems(1)
        StartUp.MyTopForm.AddFontToolStripMenuItem.PerformClick()
        Assert.Equal(4, Canvas.MyGraphicObjects.Count)
        Assert.Equal(4, StartUp.MyNewCurrentDocument.GraphicObjectThumbnailGrid.Rows.Count)
    End Sub

    <Fact>
    Public Sub CleanLettersDropsAStrokeThatCopiesAnEarlierOneInEveryLetter()
        Dim Letter = AddLetter({0, 0, 40, -100}, {0, 0, 40, -100}, {40, -100, 80, 0})
        Letter.Selected = False
        StartUp.MyTopForm.CleanLettersOfMultipleChildObjectsToolStripMenuItem.PerformClick()
        Assert.Equal(2, Letter.ChildGraphic.Count)
        Assert.Equal(80, Letter.ChildGraphic.Last.PathPoints.Last.X)
    End Sub

    <Fact>
    Public Sub EndLockLastChildLocksOnlyTheLastStrokeOfSelectedLetters()
        Dim Other = AddLetter({0, 0, 10, 0}, {10, 0, 20, 0})
        Dim Letter = AddLetter({0, 0, 40, -100}, {40, -100, 80, 0})
        StartUp.MyTopForm.AddLockToolStripMenuItem.PerformClick()
        Assert.True(Letter.ChildGraphic.Last.LockAtEnd)
        Assert.False(Letter.ChildGraphic.First.LockAtEnd)
        Assert.False(Other.ChildGraphic.Last.LockAtEnd)
    End Sub

    <Fact>
    Public Sub SetStitchLengthGivesTheStrokesTheFirstSelectedObjectsLength()
        Dim Source = AddStroke(0, 50, 10, 50)
        Source.StichLength = 12
        Dim Letter = AddLetter({0, 0, 100, 0}, {100, 0, 100, -100})
        Source.Selected = True
        StartUp.MyTopForm.SetAddStichesToolStripMenuItem.PerformClick()
        For Each Stroke In Letter.ChildGraphic
            Assert.Equal(12, Stroke.StichLength)
            Assert.True(Stroke.AddStitchesToLines)
        Next
    End Sub

End Class
