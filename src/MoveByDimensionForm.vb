''' <summary>
''' Lets the user move the selected, non-construction graphic objects so that the centre of the
''' rectangle reported by GetMaxRectangle lands on typed coordinates or shifts by nudge steps. The
''' dialog shows that centre with Y negated, so up is positive. Each move computes a delta from the
''' target and current centre fields and translates the object points. It then re-reads the
''' rectangle and resets the target fields, so each later nudge starts from the new position. Load
''' saves the main form's stitch and path menu states. Moves override those states, and FormClosed
''' restores them together with the nudge settings and the dialog position.
''' </summary>
Public Class MoveByDimensionForm
    Dim GraphicsCreated As Boolean = False
    ''' <summary>
    ''' Menu check states captured in Load before any move changes them, and written back in
    ''' FormClosed.
    ''' </summary>
    Dim StichLinesButtonState, StichPointsButtonState, PathPointsButtonState As Boolean
    ''' <summary>
    ''' Rectangle last filled by GetMaxRectangle. Every centre shown in the dialog is derived from
    ''' it, so it must be refreshed after each move.
    ''' </summary>
    Dim MyMaxRec As New RectangleF

    ''' <summary>
    ''' Runs on every close, whether from OK or the window frame. Any exception is swallowed so the
    ''' dialog can still close.
    ''' </summary>
    Private Sub MoveByDimensionForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            UpdateVariables()
            StartUp.MyTopForm.StichLinesMenu.Checked = StichLinesButtonState
            StartUp.MyTopForm.StichPointsMenu.Checked = StichPointsButtonState
            StartUp.MyTopForm.PathPointsMenu.Checked = PathPointsButtonState
            StartUp.MyTopForm.SelectingItems()
            StartUp.MyNewCurrentDocument.MyCanvasControl.UpdateThumbnailGrid = True
            ' Only selected, non-construction objects are flagged, matching the set that
            ' MoveOjects translates, so their paths are rebuilt under the restored menu states.
            For Each MyObject In StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects
                If (MyObject.Selected = True) And (MyObject.ConstructionLine = False) Then MyObject.PathNeedsUpdate = True
            Next
            StartUp.MyNewCurrentDocument.MyCanvasControl.RedrawJustObjects()
            StartUp.MyTopForm.MoveByDimensionDialogLeft = Me.Left
            StartUp.MyTopForm.MoveByDimensionDialogTop = Me.Top
        Catch ex As Exception
        End Try
    End Sub

    Private Sub MoveByDimensionForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' GetMaxRectangle must run before UpdateDialog, because UpdateDialog derives the centre
        ' fields from MyMaxRec.
        Try
            StartUp.MyNewCurrentDocument.MyCanvasControl.GetMaxRectangle(MyMaxRec)
            UpdateDialog()
            StartUp.MyTopForm.DeselectToolBoxes()
            StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.MoveByDimensionDialog
            StichLinesButtonState = StartUp.MyTopForm.StichLinesMenu.Checked
            StichPointsButtonState = StartUp.MyTopForm.StichPointsMenu.Checked
            PathPointsButtonState = StartUp.MyTopForm.PathPointsMenu.Checked
            Me.Left = StartUp.MyTopForm.MoveByDimensionDialogLeft
            Me.Top = StartUp.MyTopForm.MoveByDimensionDialogTop
        Catch ex As Exception
        End Try
    End Sub

    Sub UpdateDialog()
        ' The centre is the midpoint of the rectangle edges, rounded to a whole number by the "0"
        ' format. Y is negated for display, e.g. Top 20 and Bottom 60 show Y = -40, while Left 10
        ' and Right 50 show X = 30.
        GraphicXTextBox.Text = Format((MyMaxRec.Left + MyMaxRec.Right) / 2, "0")
        GraphicYTextBox.Text = Format(-(MyMaxRec.Top + MyMaxRec.Bottom) / 2, "0")
        SetNewToCurrent()
        XNudgeTextBox.Text = StartUp.AppSettings.MoveByDimension.NudgeX
        YNudgeTextBox.Text = StartUp.AppSettings.MoveByDimension.NudgeY
    End Sub

    Sub UpdateVariables()
        ' Text is stored as typed, so whatever the nudge boxes hold is what UpdateDialog shows
        ' next time.
        StartUp.AppSettings.MoveByDimension.NudgeX = XNudgeTextBox.Text
        StartUp.AppSettings.MoveByDimension.NudgeY = YNudgeTextBox.Text
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub

    Sub MoveOjects()
        ' Val reads the leading number and yields 0 for non-numeric text. DeltaY is reversed
        ' because the shown Y is negated: current -40 and target -30 give DeltaY = -10, moving the
        ' points up on the canvas.
        Dim DeltaX As Single = Val(NewXTextBox.Text) - Val(GraphicXTextBox.Text)
        Dim DeltaY As Single = Val(GraphicYTextBox.Text) - Val(NewYTextBox.Text)
        ' During moves, stitch lines and stitch points are hidden and path points are shown.
        ' FormClosed puts back the states saved in Load.
        StartUp.MyTopForm.StichLinesMenu.Checked = False
        StartUp.MyTopForm.StichPointsMenu.Checked = False
        StartUp.MyTopForm.PathPointsMenu.Checked = True
        For Each MyObject In StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects
            If (MyObject.Selected = True) And (MyObject.ConstructionLine = False) Then
                ' Each selected object shifts its path points and jump anchor points. Its child
                ' graphics shift only their path points.
                MyObject.PathPoints = Misc.TranslatePoints(MyObject.PathPoints.ToArray, DeltaX, DeltaY)
                MyObject.JumpAnchorPoints = Misc.TranslatePoints(MyObject.JumpAnchorPoints.ToArray, DeltaX, DeltaY)
                For Each MyChildObject In MyObject.ChildGraphic
                    MyChildObject.PathPoints = Misc.TranslatePoints(MyChildObject.PathPoints.ToArray, DeltaX, DeltaY)
                Next
                MyObject.PathNeedsUpdate = True
            End If
        Next
        ' The undo snapshot is taken after all objects are moved, so one move is one undo step.
        StartUp.MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
        StartUp.MyNewCurrentDocument.MyCanvasControl.GetMaxRectangle(MyMaxRec)
        GraphicXTextBox.Text = Format((MyMaxRec.Left + MyMaxRec.Right) / 2, "0")
        GraphicYTextBox.Text = Format(-(MyMaxRec.Top + MyMaxRec.Bottom) / 2, "0")
        ' Resets the target to the new centre, so a second OK or nudge without edits gives a zero
        ' delta.
        SetNewToCurrent()
    End Sub

    Private Sub PreviewButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PreviewButton.Click
        ' Saves the nudge values before moving, so a preview keeps them even if the close path
        ' fails.
        UpdateVariables()
        MoveOjects()
        GraphicsCreated = True
    End Sub

    Private Sub ZoomInButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomInButton.Click
        StartUp.MyTopForm.ZoomIn()
    End Sub

    Private Sub ZoomOutButton_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles ZoomOutButton.Click
        StartUp.MyTopForm.ZoomOut()
    End Sub

    Private Sub PanUpButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PanUpButton.Click
        ' Panning shifts the canvas origin by 100 units along one axis. Objects are not moved.
        StartUp.MyNewCurrentDocument.MyCanvasControl.CanvasStartX += 0
        StartUp.MyNewCurrentDocument.MyCanvasControl.CanvasStartY += -100
        UpdateMyNewCurrentDocument()
    End Sub

    Private Sub PanDownButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PanDownButton.Click
        StartUp.MyNewCurrentDocument.MyCanvasControl.CanvasStartX += 0
        StartUp.MyNewCurrentDocument.MyCanvasControl.CanvasStartY += 100
        UpdateMyNewCurrentDocument()
    End Sub

    Private Sub PanRightButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PanRightButton.Click
        StartUp.MyNewCurrentDocument.MyCanvasControl.CanvasStartX += 100
        StartUp.MyNewCurrentDocument.MyCanvasControl.CanvasStartY += 0
        UpdateMyNewCurrentDocument()
    End Sub

    Private Sub PanLeftButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PanLeftButton.Click
        StartUp.MyNewCurrentDocument.MyCanvasControl.CanvasStartX += -100
        StartUp.MyNewCurrentDocument.MyCanvasControl.CanvasStartY += 0
        UpdateMyNewCurrentDocument()
    End Sub

    Sub UpdateMyNewCurrentDocument()
        ' Every object is flagged, not just selected ones, because a view offset change affects
        ' how all of them are drawn.
        For Each myobject In StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects
            myobject.PathNeedsUpdate = True
        Next
        StartUp.MyNewCurrentDocument.MyCanvasControl.UpdateThumbnailGrid = True
        StartUp.MyNewCurrentDocument.MyCanvasControl.PaintMe()
    End Sub

    Sub SetNewToCurrent()
        NewXTextBox.Text = GraphicXTextBox.Text
        NewYTextBox.Text = GraphicYTextBox.Text
    End Sub

    Private Sub NudgeRightButton_Click(sender As System.Object, e As System.EventArgs) Handles NudgeRightButton.Click
        ' Results are written with the invariant culture so Val, which expects a '.' decimal
        ' point, reads them back correctly on the next nudge.
        NewXTextBox.Text = (Val(NewXTextBox.Text) + Val(XNudgeTextBox.Text)).ToString(Globalization.CultureInfo.InvariantCulture)
        MoveOjects()
    End Sub

    Private Sub NudgeRightDownButton_Click(sender As System.Object, e As System.EventArgs) Handles NudgeRightDownButton.Click
        NewXTextBox.Text = (Val(NewXTextBox.Text) + Val(XNudgeTextBox.Text)).ToString(Globalization.CultureInfo.InvariantCulture)
        ' Down subtracts the Y nudge because the shown Y is negated, so larger shown values are
        ' higher on the canvas.
        NewYTextBox.Text = (Val(NewYTextBox.Text) - Val(YNudgeTextBox.Text)).ToString(Globalization.CultureInfo.InvariantCulture)
        MoveOjects()
    End Sub

    Private Sub NudgeDownButton_Click(sender As System.Object, e As System.EventArgs) Handles NudgeDownButton.Click
        NewYTextBox.Text = (Val(NewYTextBox.Text) - Val(YNudgeTextBox.Text)).ToString(Globalization.CultureInfo.InvariantCulture)
        MoveOjects()
    End Sub

    Private Sub NudgeLeftDownButton_Click(sender As System.Object, e As System.EventArgs) Handles NudgeLeftDownButton.Click
        NewXTextBox.Text = (Val(NewXTextBox.Text) - Val(XNudgeTextBox.Text)).ToString(Globalization.CultureInfo.InvariantCulture)
        NewYTextBox.Text = (Val(NewYTextBox.Text) - Val(YNudgeTextBox.Text)).ToString(Globalization.CultureInfo.InvariantCulture)
        MoveOjects()
    End Sub

    Private Sub NudgeLeftButton_Click(sender As System.Object, e As System.EventArgs) Handles NudgeLeftButton.Click
        NewXTextBox.Text = (Val(NewXTextBox.Text) - Val(XNudgeTextBox.Text)).ToString(Globalization.CultureInfo.InvariantCulture)
        MoveOjects()
    End Sub

    Private Sub NudgeLeftUpButton_Click(sender As System.Object, e As System.EventArgs) Handles NudgeLeftUpButton.Click
        NewXTextBox.Text = (Val(NewXTextBox.Text) - Val(XNudgeTextBox.Text)).ToString(Globalization.CultureInfo.InvariantCulture)
        NewYTextBox.Text = (Val(NewYTextBox.Text) + Val(YNudgeTextBox.Text)).ToString(Globalization.CultureInfo.InvariantCulture)
        MoveOjects()
    End Sub

    Private Sub NudgeUpButton_Click(sender As System.Object, e As System.EventArgs) Handles NudgeUpButton.Click
        NewYTextBox.Text = (Val(NewYTextBox.Text) + Val(YNudgeTextBox.Text)).ToString(Globalization.CultureInfo.InvariantCulture)
        MoveOjects()
    End Sub

    Private Sub NudgeRightUpButton_Click(sender As System.Object, e As System.EventArgs) Handles NudgeRightUpButton.Click
        NewXTextBox.Text = (Val(NewXTextBox.Text) + Val(XNudgeTextBox.Text)).ToString(Globalization.CultureInfo.InvariantCulture)
        NewYTextBox.Text = (Val(NewYTextBox.Text) + Val(YNudgeTextBox.Text)).ToString(Globalization.CultureInfo.InvariantCulture)
        MoveOjects()
    End Sub

    Private Sub CenterOnOriginButton_Click(sender As System.Object, e As System.EventArgs) Handles CenterOnOriginButton.Click
        ' A target of (0, 0) moves the selection's centre onto the origin.
        NewXTextBox.Text = 0
        NewYTextBox.Text = 0
        MoveOjects()
    End Sub

    Private Sub NudgeToOriginButton_Click(sender As System.Object, e As System.EventArgs) Handles NudgeToOriginButton.Click
        MoveToOrigin()
    End Sub

    Sub MoveToOrigin()
        StartUp.MyNewCurrentDocument.MyCanvasControl.GetMaxRectangle(MyMaxRec)
        ' Subtracting the left edge from the centre gives the centre X at which the left edge sits
        ' at 0. For example, a centre of 30 and Left 10 give a target of 20, a delta of -10, and
        ' the left edge moves to 0. Y is left as is.
        NewXTextBox.Text = GraphicXTextBox.Text - MyMaxRec.Left
        NewYTextBox.Text = GraphicYTextBox.Text
        MoveOjects()
    End Sub

End Class
