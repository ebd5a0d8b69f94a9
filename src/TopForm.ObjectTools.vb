''' <summary>
''' Entry points of the curve and object tools and the menus of their dialogs. The canvas
''' does the clicks (CanvasControl.ObjectTools.vb).
''' </summary>
Partial Public Class TopForm

    ''' <summary>
    ''' Starts a canvas tool the way the other tool entry points do: one tool checked, no multi-step
    ''' pick under way, the status text of its first step.
    ''' </summary>
    Private Sub StartObjectTool(Menu As ToolStripMenuItem, Mode As String, Status As String)
        Try
            DeselectToolBoxes()
            Menu.Checked = True
            IsOverHighlightedActive = True     ' This will caues OK Point to go to a crosshair.
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiPointIndexes.Clear()
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = Mode
            StartUp.MyTopForm.InstructionStatusBar.Text = Status
            StartUp.MyNewCurrentDocument.MyCanvasControl.PaintMe()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub SpaceCurveEquallyMenu_Click(sender As Object, e As EventArgs) Handles SpaceCurveEquallyVerticalMenu.Click, SpaceCurveEquallyHorizontalMenu.Click, SpaceCurveEquallyBothMenu.Click
        Dim Direction As String = If(sender Is SpaceCurveEquallyVerticalMenu, "Vertical", If(sender Is SpaceCurveEquallyHorizontalMenu, "Horizontal", "Both"))
        StartObjectTool(sender, "SpaceCurveEqually" & Direction, My.Resources.SpaceCurveEquallyStep1)
        ' The parent menu is checked as well, as for Space Selected Points.
        SpaceCurvesEquallyMenu.Checked = True
    End Sub

    Private Sub MirrorCurveAboutTwoPointsMenu_Click(sender As Object, e As EventArgs) Handles MirrorCurveAboutTwoPointsMenu.Click
        StartObjectTool(MirrorCurveAboutTwoPointsMenu, "MirrorCurveAboutTwoPoints", My.Resources.MirrorCurveAboutTwoPointsStep1)
    End Sub

    Private Sub FreeRotateMenu_Click(sender As Object, e As EventArgs) Handles FreeRotateMenu.Click
        FreeRotate()
    End Sub

    Public Sub FreeRotate()
        StartObjectTool(FreeRotateMenu, "FreeRotate", My.Resources.FreeRotateStep1)
    End Sub

    Private Sub ScaleUsingTwoPointsMenu_Click(sender As Object, e As EventArgs) Handles ScaleUsingTwoPointsMenu.Click
        ScaleUsingTwoPoints()
    End Sub

    Public Sub ScaleUsingTwoPoints()
        StartObjectTool(ScaleUsingTwoPointsMenu, "ScaleUsingTwoPoints", My.Resources.ScaleUsingTwoPointsStep1)
    End Sub

    Private Sub OffsetCurveMenu_Click(sender As Object, e As EventArgs) Handles OffsetCurveMenu.Click
        StartObjectTool(OffsetCurveMenu, "OffsetCurve", My.Resources.OffsetCurveStep1)
    End Sub

    Private Sub MoveByDimensionMenu_Click(sender As Object, e As EventArgs) Handles MoveByDimensionMenu.Click
        MoveByDimensionForm.Show()
    End Sub

    Private Sub CreateCircularPatternFromSelectedObjectMenu_Click(sender As Object, e As EventArgs) Handles CreateCircularPatternFromSelectedObjectMenu.Click
        CircularPatternForm.Show()
    End Sub

    Private Sub CreateLinearPatternFromSelectedObject_Click(sender As Object, e As EventArgs) Handles CreateLinearPatternFromSelectedObject.Click
        LinearPatternForm.Show()
    End Sub

End Class
