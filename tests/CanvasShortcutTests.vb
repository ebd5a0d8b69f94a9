Imports System.Reflection

' Canvas tools as a user reaches them: the shortcuts and the picks on an object.
Public Class CanvasShortcutTests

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
