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
    Public Sub OneWheelNotchOverTheCanvasZoomsOneStep()
        DrawTwoLines()
        Dim Zoom As Single = Canvas.CurrentZoomValue
        ' An unhandled wheel passes from the focused canvas up to its document and the main window.
        For Each Target As Control In {Canvas, Canvas.FindForm(), StartUp.MyTopForm}
            Raise(Target, "MouseWheel", New MouseEventArgs(MouseButtons.None, 0, 0, 0, 120))
        Next
        Assert.Equal(Zoom * 1.1, Canvas.CurrentZoomValue, 4)
    End Sub

End Class
