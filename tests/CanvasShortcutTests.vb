' Canvas tools as a user reaches them: the shortcuts and the picks on an object.
Public Class CanvasShortcutTests

    ''' <summary>
    ''' Shared by the tests and set again by each DrawTwoLines call.
    ''' </summary>
    Private Canvas As CanvasControl

    ' Two lines, (100,100) (300,100) (300,200) and (400,300) (500,300), drawn with L and Enter.
    Private Sub DrawTwoLines()
        Canvas = NewCanvas()
        ' Each array holds x, y pairs in screen pixels that are clicked in order.
        For Each Line In {({100, 100, 300, 100, 300, 200}), ({400, 300, 500, 300})}
            Key(Canvas, Keys.L)
            Click(Canvas, Line)
            Key(Canvas, Keys.Enter)
        Next
        StartUp.MyTopForm.SelectAll()
    End Sub

    <Fact>
    Public Sub UAlignsPointsAndShiftUAlignsCurvesInXAndY()
        DrawTwoLines()
        Key(Canvas, Keys.U)
        Assert.Equal("AlignPointInXY", Canvas.CurrentMode)
        Key(Canvas, Keys.ShiftKey, Keys.Shift Or Keys.U)
        Assert.Equal("AlignCurveInXY", Canvas.CurrentMode)
    End Sub

    <Fact>
    Public Sub ReverseAndJoinTakeAClickOnTheObject()
        DrawTwoLines()
        Dim First As PointF = Canvas.MyGraphicObjects(0).PathPoints(0)
        Key(Canvas, Keys.O)
        ' O followed by a click on the first line reverses it, so its first point becomes its
        ' last.
        Click(Canvas, 200, 100)
        Assert.Equal(First, Canvas.MyGraphicObjects(0).PathPoints.Last)
        Key(Canvas, Keys.J)
        ' J joins the two clicked lines into one object with 3 + 2 = 5 points.
        Click(Canvas, 200, 100, 450, 300)
        Assert.Equal(1, Canvas.MyGraphicObjects.Count)
        Assert.Equal(5, Canvas.MyGraphicObjects(0).PathPoints.Count)
    End Sub

End Class
