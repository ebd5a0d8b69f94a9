' The right-click menu items carry these values as their Tag.
Public Enum MouseModes
    MouseModeNothing = 1
    EndCurve = 2
    EndCurve_Line = 3
    ToggleSelectAll = 4
    ToggleSelectEnd = 5
    SetUnSelecting = 6
    SetSelecting = 7
    ModifyCurve = 8
    TranslateObject = 9
    ScaleByTwoClick = 10
    AlignPoint = 11
    AlignLine = 12
    AlignCurveToGrid = 13
    DeleteLines = 14
    AddLine = 15
    AddCurve = 16
    FreeRotate = 17
    ToggleSnap = 18
End Enum

Partial Public Class CanvasControl
    Inherits System.Windows.Forms.UserControl

    Public Sub HandleRightMouseClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim MNI As Object
        ' Tag is read late-bound, so it must hold a MouseModes value; a tag matching no branch
        ' changes nothing but still triggers the redraw below.
        MNI = sender.Tag
        If MNI = QuadaFen.MouseModes.MouseModeNothing Then
            MultiStepIsChild1 = False
        ElseIf MNI = QuadaFen.MouseModes.EndCurve Then
            MultiStepIsChild1 = True
            ' The child curve index is read only while MultiStepIsChild1 is True; MouseModeNothing
            ' clears the flag but keeps the last index.
            MultiStepChildCurve1 = 0
        ElseIf MNI = QuadaFen.MouseModes.EndCurve_Line Then
            MultiStepIsChild1 = True
            MultiStepChildCurve1 = 1
        ElseIf MNI = QuadaFen.MouseModes.ToggleSelectAll Then
            StartUp.MyTopForm.UnselectAll()
            StartUp.MyTopForm.SelectingItems()
        ElseIf MNI = QuadaFen.MouseModes.ToggleSelectEnd Then
            StartUp.MyTopForm.SelectAll()
            StartUp.MyTopForm.SelectingItems()
        ElseIf MNI = QuadaFen.MouseModes.SetUnSelecting Then
            StartUp.MyTopForm.UnSelectingItems()
        ElseIf MNI = QuadaFen.MouseModes.SetSelecting Then
            StartUp.MyTopForm.SelectingItems()
        ElseIf MNI = QuadaFen.MouseModes.ModifyCurve Then
            StartUp.MyTopForm.ModifyPoints()
        ElseIf MNI = QuadaFen.MouseModes.TranslateObject Then
            StartUp.MyTopForm.MoveGraphic()
        ElseIf MNI = QuadaFen.MouseModes.ScaleByTwoClick Then
            StartUp.MyTopForm.ScaleUsingTwoPoints()
        ElseIf MNI = QuadaFen.MouseModes.AlignPoint Then
            StartUp.MyTopForm.ALignPointXYGraphic()
        ElseIf MNI = QuadaFen.MouseModes.AlignLine Then
            StartUp.MyTopForm.AlignCurvesXYGraphic()
        ElseIf MNI = QuadaFen.MouseModes.AlignCurveToGrid Then
            StartUp.MyTopForm.AlignCurveToGridGraphic()
        ElseIf MNI = QuadaFen.MouseModes.DeleteLines Then
            StartUp.MyTopForm.DeleteLine()
        ElseIf MNI = QuadaFen.MouseModes.AddLine Then
            StartUp.MyTopForm.AddLineBefore()
        ElseIf MNI = QuadaFen.MouseModes.AddCurve Then
            StartUp.MyTopForm.AddCurveBefore()
        ElseIf MNI = QuadaFen.MouseModes.FreeRotate Then
            StartUp.MyTopForm.FreeRotate()
        ElseIf MNI = QuadaFen.MouseModes.ToggleSnap Then
            StartUp.MyTopForm.ToggleSnap()
        End If
        ' Runs after every branch, including unmatched tags, so the canvas always reflects the
        ' chosen mode.
        RedrawJustObjects()
    End Sub

    ''' <summary>
    ''' Despite its name, this handles Resize, so it repaints at every size step, not once at the
    ''' end.
    ''' </summary>
    Private Sub MyDocument_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        PaintMe()
    End Sub
    Private Sub MyDocument_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        PaintMe()
    End Sub
    Private Sub MyDocument_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        ' The raw delta is passed on, typically plus or minus 120 per wheel notch.
        StartUp.MyTopForm.UpdateMouseWheel(e.Delta)
    End Sub
    Private Sub CanvasControl_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Enter
        ' Tracks keyboard focus, not mouse hover.
        IsInCanvasControl = True
    End Sub
    Private Sub CanvasControl_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave
        IsInCanvasControl = False
    End Sub
End Class
