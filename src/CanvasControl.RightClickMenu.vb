' The right-click menu items carry these values as their Tag.
Public Enum MouseModes
    ''' <summary>
    ''' Values start at 1 and HandleRightMouseClick compares them against the menu item's Tag, so
    ''' renumbering a value changes which action its menu item triggers.
    ''' </summary>
    PathPoint = 1
    InsideSatinPoint = 2
    OutsideSatinPoint = 3
    UnselectAll = 4
    SelectAll = 5
    SetUnSelecting = 6
    SetSelecting = 7
    ModifyCurve = 8
    TranslateObject = 9
    ScaleByTwoClick = 10
    AlignPoint = 11
    AlignCurvesXY = 12
    AlignCurveToGrid = 13
    DeleteLines = 14
    AddLine = 15
    AddCurve = 16
    FreeRotate = 17
    ToggleSnap = 18
End Enum

Partial Public Class CanvasControl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' This is the click handler for the right-click menu items. It reads the clicked item's Tag
    ''' and runs the matching action. The first three choices only set the multi-step child flags on
    ''' this control, and the rest hand off to the top form.
    ''' </summary>
    Public Sub HandleRightMouseClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Choice As Object
        ' Tag is read late-bound from the Object sender, so sender must expose a Tag property. A
        ' Tag that matches none of the values takes no branch, but the redraw at the end still
        ' runs.
        Choice = sender.Tag
        If Choice = QuadaFen.MouseModes.PathPoint Then
            MultiStepIsChild1 = False
        ElseIf Choice = QuadaFen.MouseModes.InsideSatinPoint Then
            MultiStepIsChild1 = True
            ' The child curve index is read only while MultiStepIsChild1 is True; PathPoint
            ' clears the flag but keeps the last index.
            MultiStepChildCurve1 = 0
        ElseIf Choice = QuadaFen.MouseModes.OutsideSatinPoint Then
            ' Outside differs from inside only by the child index. For example, OutsideSatinPoint
            ' leaves MultiStepIsChild1 True and MultiStepChildCurve1 at 1, where inside gives 0.
            MultiStepIsChild1 = True
            MultiStepChildCurve1 = 1
        ElseIf Choice = QuadaFen.MouseModes.UnselectAll Then
            StartUp.MyTopForm.UnselectAll()
            ' After the whole selection is cleared, the form is also switched into selecting mode,
            ' as it is after SelectAll.
            StartUp.MyTopForm.SelectingItems()
        ElseIf Choice = QuadaFen.MouseModes.SelectAll Then
            StartUp.MyTopForm.SelectAll()
            StartUp.MyTopForm.SelectingItems()
        ElseIf Choice = QuadaFen.MouseModes.SetUnSelecting Then
            StartUp.MyTopForm.UnSelectingItems()
        ElseIf Choice = QuadaFen.MouseModes.SetSelecting Then
            StartUp.MyTopForm.SelectingItems()
        ElseIf Choice = QuadaFen.MouseModes.ModifyCurve Then
            StartUp.MyTopForm.ModifyPoints()
        ElseIf Choice = QuadaFen.MouseModes.TranslateObject Then
            StartUp.MyTopForm.MoveGraphic()
        ElseIf Choice = QuadaFen.MouseModes.ScaleByTwoClick Then
            StartUp.MyTopForm.ScaleUsingTwoPoints()
        ElseIf Choice = QuadaFen.MouseModes.AlignPoint Then
            StartUp.MyTopForm.ALignPointXYGraphic()
        ElseIf Choice = QuadaFen.MouseModes.AlignCurvesXY Then
            StartUp.MyTopForm.AlignCurvesXYGraphic()
        ElseIf Choice = QuadaFen.MouseModes.AlignCurveToGrid Then
            StartUp.MyTopForm.AlignCurveToGridGraphic()
        ElseIf Choice = QuadaFen.MouseModes.DeleteLines Then
            StartUp.MyTopForm.DeleteLine()
        ElseIf Choice = QuadaFen.MouseModes.AddLine Then
            StartUp.MyTopForm.AddLineBefore()
        ElseIf Choice = QuadaFen.MouseModes.AddCurve Then
            StartUp.MyTopForm.AddCurveBefore()
        ElseIf Choice = QuadaFen.MouseModes.FreeRotate Then
            StartUp.MyTopForm.FreeRotate()
        ElseIf Choice = QuadaFen.MouseModes.ToggleSnap Then
            StartUp.MyTopForm.ToggleSnap()
        End If
        ' This runs unconditionally after the If chain, so every menu choice, including the
        ' flag-only ones, ends with a redraw of the objects.
        RedrawJustObjects()
    End Sub

    ''' <summary>
    ''' A second Resize handler besides CanvasControl_Resize; it repaints at every size step, not
    ''' once at the end.
    ''' </summary>
    Private Sub RepaintOnResize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        PaintMe()
    End Sub
    Private Sub CanvasControl_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Paint and the Resize handler above both funnel into PaintMe.
        PaintMe()
    End Sub
    Private Sub CanvasControl_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        ' Only the wheel delta is passed on, and the top form decides what a wheel step does.
        StartUp.MyTopForm.UpdateMouseWheel(e.Delta)
    End Sub
    Private Sub CanvasControl_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Enter
        ' Enter and Leave are focus events, so IsInCanvasControl tracks whether this control holds
        ' focus, not where the mouse pointer is.
        IsInCanvasControl = True
    End Sub
    Private Sub CanvasControl_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave
        IsInCanvasControl = False
    End Sub
End Class
