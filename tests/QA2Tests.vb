Imports System.Reflection

' Canvas tools as a user reaches them: the wheel, the shortcuts, the picks and undo.
Public Class QA2Tests

    Private Canvas As CanvasControl

    Private Sub Raise(Target As Control, EventName As String, Args As EventArgs)
        GetType(Control).GetMethod("On" & EventName, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Target, {Args})
    End Sub

    Private Sub Key(ParamArray Pressed() As Keys)
        For Each K In Pressed
            Raise(Canvas, "KeyDown", New KeyEventArgs(K))
        Next
        Raise(Canvas, "KeyUp", New KeyEventArgs(Pressed.Last))
    End Sub

    Private Sub Click(ParamArray XY() As Integer)
        For i = 0 To XY.Length - 1 Step 2
            For Each EventName In {"MouseMove", "MouseDown", "MouseUp"}
                Raise(Canvas, EventName, New MouseEventArgs(If(EventName = "MouseMove", MouseButtons.None, MouseButtons.Left), 1, XY(i), XY(i + 1), 0))
            Next
        Next
    End Sub

    ' Two lines, (100,100) (300,100) (300,200) and (400,300) (500,300), drawn with L and Enter.
    Private Sub DrawTwoLines()
        Canvas = NewDocument().MyCanvasControl
        StartUp.MyTopForm.SnapToHoopMenu.Checked = False
        For Each Line In {({100, 100, 300, 100, 300, 200}), ({400, 300, 500, 300})}
            Key(Keys.L)
            Click(Line)
            Key(Keys.Enter)
        Next
        StartUp.MyTopForm.SelectAll()
    End Sub

    <Fact>
    Public Sub UndoAndRedoRefreshTheThumbnails()
        DrawTwoLines()
        Dim Grid = CType(Canvas.FindForm(), MyDocument).GraphicObjectThumbnailGrid
        Dim Thumbnail = Function() As String
                            Dim B As Bitmap = Grid.Rows(0).Cells(3).Value
                            Return String.Join(",", From X In Enumerable.Range(0, B.Width), Y In Enumerable.Range(0, B.Height) Select B.GetPixel(X, Y).ToArgb)
                        End Function
        Dim Drawn As String = Thumbnail()
        Key(Keys.E)
        Raise(Canvas, "MouseDown", New MouseEventArgs(MouseButtons.Left, 1, 300, 200, 0))
        Raise(Canvas, "MouseMove", New MouseEventArgs(MouseButtons.Left, 1, 100, 250, 0))
        Raise(Canvas, "MouseUp", New MouseEventArgs(MouseButtons.Left, 1, 100, 250, 0))
        Dim Edited As String = Thumbnail()
        Assert.NotEqual(Drawn, Edited)
        Canvas.UndoOperation()
        Assert.Equal(Drawn, Thumbnail())
        Canvas.RedoOperation()
        Assert.Equal(Edited, Thumbnail())
    End Sub

    <Fact>
    Public Sub UAlignsPointsAndShiftUAlignsCurvesInXAndY()
        DrawTwoLines()
        Key(Keys.U)
        Assert.Equal("AlignPointInXY", Canvas.CurrentMode)
        Key(Keys.ShiftKey, Keys.Shift Or Keys.U)
        Assert.Equal("AlignCurveInXY", Canvas.CurrentMode)
    End Sub

    <Fact>
    Public Sub ReverseAndJoinTakeAClickOnTheObject()
        DrawTwoLines()
        Dim First As PointF = Canvas.MyGraphicObjects(0).PathPoints(0)
        Key(Keys.O)
        Click(200, 100)
        Assert.Equal(First, Canvas.MyGraphicObjects(0).PathPoints.Last)
        Key(Keys.J)
        Click(200, 100, 450, 300)
        Assert.Equal(1, Canvas.MyGraphicObjects.Count)
        Assert.Equal(5, Canvas.MyGraphicObjects(0).PathPoints.Count)
    End Sub

End Class
