''' <summary>
''' Tests that the stitch simulator, started from the toolbar button, sews the design one stitch per
''' timer tick and stops when asked. Each test starts the shared program in the constructor, which
''' turns stitch points off for the run; Dispose puts back the saved setting. Ticks are raised
''' straight on the canvas timer, so each step of the movie can be checked in turn without waiting
''' in real time.
''' </summary>
Public Class StitchSimulatorTests
    Implements IDisposable

    ' Stitch point squares off, so that a stitch path holds one point per stitch drawn.
    Private ShowPoints As Boolean

    Public Sub New()
        StartProgram()
        ' The setting is kept before it is cleared, so that Dispose can restore it after each
        ' test.
        ShowPoints = StartUp.MyTopForm.StichPointsMenu.Checked
        StartUp.MyTopForm.StichPointsMenu.Checked = False
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        StartUp.MyTopForm.StichPointsMenu.Checked = ShowPoints
    End Sub

    ' Ticks of the movie's timer, as the message loop raises them.
    Private Sub Tick(Canvas As CanvasControl, Times As Integer)
        For i = 1 To Times
            Raise(Canvas.MovieTimer, "Tick", EventArgs.Empty)
        Next
    End Sub

    <Fact>
    Public Sub TicksSewTheStitchesInOrderAndTheRunEndsWithTheWholeDesign()
        Dim Canvas = NewDocument().MyCanvasControl
        Dim A = Draw(Canvas, "Single", False, New PointF(0, 0), New PointF(300, 0))
        Dim B = Draw(Canvas, "Single", False, New PointF(0, 100), New PointF(300, 100))
        Dim Total = A.StichLinePoints.Count + B.StichLinePoints.Count
        StartUp.MyTopForm.StitchSimulatorButton.PerformClick()
        Assert.True(Canvas.PlayingMovieNow)
        Tick(Canvas, 3)
        Assert.Equal(3, A.StichPath.PointCount)

        ' A finishes after A.Count ticks in all, and the remaining 4 go to B. For example, if A
        ' has 20 points, 24 ticks leave A with 20 and B with 4, with a jump drawn between them.
        Tick(Canvas, A.StichLinePoints.Count + 1)
        Assert.Equal(A.StichLinePoints.Count, A.StichPath.PointCount)
        Assert.Equal(4, B.StichPath.PointCount)
        Assert.True(B.JumpPath.PointCount > 0)
        Assert.Equal(A.StichLinePoints.Count + 4 & "/" & Total, StartUp.MyTopForm.NumberOfStiches.Text)

        ' The total number of ticks is now exactly Total, so the movie ends on the last stitch.
        Tick(Canvas, B.StichLinePoints.Count - 4)
        Assert.False(Canvas.PlayingMovieNow)
        Assert.Equal(B.StichLinePoints.Count, B.StichPath.PointCount)
        Assert.Equal(CStr(Total), StartUp.MyTopForm.NumberOfStiches.Text)
    End Sub

    <Fact>
    Public Sub SecondClickAnotherToolAnEditOrClosingStopsTheMovie()
        Dim Document = NewDocument()
        Dim Canvas = Document.MyCanvasControl
        Dim A = Draw(Canvas, "Single", False, New PointF(0, 0), New PointF(300, 0))
        StartUp.MyTopForm.StitchSimulatorButton.PerformClick()
        Tick(Canvas, 2)
        StartUp.MyTopForm.StitchSimulatorButton.PerformClick()
        Assert.False(Canvas.PlayingMovieNow Or Canvas.MovieTimer.Enabled)
        ' Stopping early shows the whole of A again, not the part sewn so far.
        Assert.Equal(A.StichLinePoints.Count, A.StichPath.PointCount)

        StartUp.MyTopForm.StitchSimulatorButton.PerformClick()
        StartUp.MyTopForm.LineButtonMode()
        Assert.False(Canvas.PlayingMovieNow)
        ' Returning to selection means each of the later starts begins from the same tool.
        StartUp.MyTopForm.SelectingItems()

        StartUp.MyTopForm.StitchSimulatorButton.PerformClick()
        Canvas.UpdateUndoBuffer()
        Assert.False(Canvas.PlayingMovieNow)

        StartUp.MyTopForm.StitchSimulatorButton.PerformClick()
        Document.DocumentStatus = "Saved"
        Document.Close()
        Assert.False(Canvas.PlayingMovieNow Or Canvas.MovieTimer.Enabled)
    End Sub

End Class
