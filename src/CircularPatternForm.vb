''' <summary>
''' Dialog that repeats the graphics in the cut/copy/paste buffer around a circle, each copy rotated
''' by a growing multiple of the angle between copies. The centre is given either directly (centre
''' mode) or as a radius and start angle measured from the buffer's bounding-box centre (arc mode).
''' UpdateVariables keeps the two descriptions in step and stores them in
''' StartUp.AppSettings.CircularPattern, and UpdateDialog loads the boxes back from those settings.
''' Preview or OK builds the copies through PatternOjects. The canvas mode
''' CircularPatternSelectCenter links Close and Load when the user leaves to pick a centre on the
''' canvas.
''' </summary>
Public Class CircularPatternForm
    ''' <summary>
    ''' Set by Preview so that OK does not build the copies a second time.
    ''' </summary>
    Dim GraphicsCreated As Boolean = False
    ''' <summary>
    ''' Menu check states saved in Load and put back in FormClosed, because Preview overrides them.
    ''' </summary>
    Dim StichLinesButtonState As Boolean
    Dim StichPointsButtonState As Boolean
    Dim PathPointsButtonState As Boolean

    ''' <summary>
    ''' Bounding rectangle of the buffered graphics, filled in Load and used by UpdateDialog to find
    ''' their centre.
    ''' </summary>
    Dim MyMaxRec As New RectangleF
    ''' <summary>
    ''' Saves the boxes, restores the display menus and the dialog position, and redraws the canvas;
    ''' errors are swallowed so closing cannot fail.
    ''' </summary>
    Private Sub CircularPatternForm_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            UpdateVariables()

            StartUp.MyTopForm.StichLinesMenu.Checked = StichLinesButtonState
            StartUp.MyTopForm.StichPointsMenu.Checked = StichPointsButtonState
            StartUp.MyTopForm.PathPointsMenu.Checked = PathPointsButtonState
            StartUp.MyNewCurrentDocument.MyCanvasControl.UpdateThumbnailGrid = True
            StartUp.MyNewCurrentDocument.MyCanvasControl.RedrawJustObjects()
            StartUp.MyTopForm.CircularPatternDialogLeft = Me.Left
            StartUp.MyTopForm.CircularPatternDialogTop = Me.Top

            ' When the form closed to pick a centre, the canvas stays in picking mode instead of
            ' returning to item selection.
            If Not StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "CircularPatternSelectCenter" Then
                StartUp.MyTopForm.SelectingItems()
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub CircularPatternForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' When the form reopens after a centre pick, the buffer already holds the graphics, so
            ' they are not copied again.
            If Not StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "CircularPatternSelectCenter" Then
                StartUp.MyTopForm.CopyGraphics()
            End If
            StartUp.MyTopForm.DeselectToolBoxes()

            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "CircularPatternMode"
            StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.CircularPatternMode

            ' Must run before UpdateDialog, which reads MyMaxRec for the graphic centre boxes.
            StartUp.MyNewCurrentDocument.MyCanvasControl.GetCopyPasteGraphicMaxRectangle(MyMaxRec)
            UpdateDialog()
            ' The unused mode's boxes follow the used ones, e.g. the radius and start angle of a
            ' centre picked on the canvas.
            UpdateVariables()

            ' Saved after the boxes are filled, so FormClosed can undo the display changes Preview
            ' makes.
            StichLinesButtonState = StartUp.MyTopForm.StichLinesMenu.Checked
            StichPointsButtonState = StartUp.MyTopForm.StichPointsMenu.Checked
            PathPointsButtonState = StartUp.MyTopForm.PathPointsMenu.Checked

            Me.Left = StartUp.MyTopForm.CircularPatternDialogLeft
            Me.Top = StartUp.MyTopForm.CircularPatternDialogTop
        Catch ex As Exception

        End Try
    End Sub

    Public Sub UpdateDialog()
        ' Centre of the bounding box, rounded to whole units; Y is negated so the dialog's Y runs
        ' opposite to the canvas. Example: top 20, bottom 60 gives Y -40.
        GraphicXTextBox.Text = Format((MyMaxRec.Left + MyMaxRec.Right) / 2, "0")
        GraphicYTextBox.Text = Format(-((MyMaxRec.Top + MyMaxRec.Bottom) / 2), "0")
        RadiusTextBox.Text = StartUp.AppSettings.CircularPattern.Radius.ToString(Globalization.CultureInfo.InvariantCulture)
        StartAngleTextBox.Text = StartUp.AppSettings.CircularPattern.StartAngle.ToString(Globalization.CultureInfo.InvariantCulture)
        XTextBox.Text = StartUp.AppSettings.CircularPattern.X.ToString(Globalization.CultureInfo.InvariantCulture)
        YTextBox.Text = StartUp.AppSettings.CircularPattern.Y.ToString(Globalization.CultureInfo.InvariantCulture)
        NumberTextBox.Text = StartUp.AppSettings.CircularPattern.Number
        TotalAngleTextBox.Text = StartUp.AppSettings.CircularPattern.TotalAngle
        AngleBetweenTextBox.Text = StartUp.AppSettings.CircularPattern.AngleBetween

        ' ArcOrCenter 0 means arc mode (radius and start angle), 1 means centre mode (X and Y);
        ' only the group for the chosen mode is editable.
        If StartUp.AppSettings.CircularPattern.ArcOrCenter = 0 Then
            ArcRadioButton.Checked = True
            ArcGroupBox.Enabled = True
            CenterGroupBox.Enabled = False

        Else
            CenterRadioButton.Checked = True
            ArcGroupBox.Enabled = False
            CenterGroupBox.Enabled = True

        End If
        If StartUp.MyTopForm.SnapToHoopMenu.Checked Then
            SnapOnOffButton.Text = "Snap On"
        Else
            SnapOnOffButton.Text = "Snap Off"
        End If
    End Sub

    ''' <summary>
    ''' Reads every box into the settings with Val, so non-numeric text becomes 0, then derives the
    ''' inactive mode's values from the active mode's.
    ''' </summary>
    Public Sub UpdateVariables()
        StartUp.AppSettings.CircularPattern.Number = Val(NumberTextBox.Text)
        StartUp.AppSettings.CircularPattern.TotalAngle = Val(TotalAngleTextBox.Text)
        StartUp.AppSettings.CircularPattern.AngleBetween = Val(AngleBetweenTextBox.Text)
        If ArcRadioButton.Checked Then
            StartUp.AppSettings.CircularPattern.ArcOrCenter = 0
        Else
            StartUp.AppSettings.CircularPattern.ArcOrCenter = 1
        End If

        ' Arc mode: centre = graphic centre minus radius at the start angle. Example: graphic
        ' centre (200,0), radius 100, angle 0 gives centre (100,0); angle 90 gives (200,-100).
        If StartUp.AppSettings.CircularPattern.ArcOrCenter = 0 Then
            ArcRadioButton.Checked = True
            ArcGroupBox.Enabled = True
            CenterGroupBox.Enabled = False
            StartUp.AppSettings.CircularPattern.Radius = Val(RadiusTextBox.Text)
            StartUp.AppSettings.CircularPattern.StartAngle = Val(StartAngleTextBox.Text)
            StartUp.AppSettings.CircularPattern.X = Format(Val(GraphicXTextBox.Text) - Math.Cos((StartUp.AppSettings.CircularPattern.StartAngle / 360) * 2 * Math.PI) * StartUp.AppSettings.CircularPattern.Radius, "0")
            StartUp.AppSettings.CircularPattern.Y = Format(Val(GraphicYTextBox.Text) - Math.Sin((StartUp.AppSettings.CircularPattern.StartAngle / 360) * 2 * Math.PI) * StartUp.AppSettings.CircularPattern.Radius, "0")

            XTextBox.Text = StartUp.AppSettings.CircularPattern.X.ToString(Globalization.CultureInfo.InvariantCulture)
            YTextBox.Text = StartUp.AppSettings.CircularPattern.Y.ToString(Globalization.CultureInfo.InvariantCulture)

        Else
            ' Centre mode: radius is the distance from centre to graphic centre, and start angle
            ' is its Atan2 direction in degrees, both rounded to whole units. Example: (200,0)
            ' from (100,0) gives radius 100, angle 0.
            CenterRadioButton.Checked = True
            ArcGroupBox.Enabled = False
            CenterGroupBox.Enabled = True
            StartUp.AppSettings.CircularPattern.X = Val(XTextBox.Text)
            StartUp.AppSettings.CircularPattern.Y = Val(YTextBox.Text)
            RadiusTextBox.Text = Format(((Val(GraphicXTextBox.Text) - Val(XTextBox.Text)) ^ 2 + (Val(GraphicYTextBox.Text) - Val(YTextBox.Text)) ^ 2) ^ 0.5, "0")
            StartAngleTextBox.Text = Format((Math.Atan2(Val(GraphicYTextBox.Text) - Val(YTextBox.Text), Val(GraphicXTextBox.Text) - Val(XTextBox.Text)) / (2 * Math.PI)) * 360, "0")
            StartUp.AppSettings.CircularPattern.Radius = Val(RadiusTextBox.Text)
            StartUp.AppSettings.CircularPattern.StartAngle = Val(StartAngleTextBox.Text)

        End If

    End Sub
    Private Sub OKButton_Click(sender As Object, e As EventArgs) Handles OKButton.Click
        ' After a preview the copies already exist on the canvas, so OK only closes.
        If Not GraphicsCreated Then
            UpdateVariables()
            PatternOjects()
            StartUp.MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
        End If
        Me.Close()
    End Sub
    ''' <summary>
    ''' Copies are numbered 1 to Number-1, because the original graphics count as copy 0. Copy i is
    ''' rotated by i times AngleBetween, e.g. Number 4 and AngleBetween 90 give copies at 90, 180
    ''' and 270. A Number of 1 or less adds nothing.
    ''' </summary>
    Public Sub PatternOjects()
        Dim NewGraphicObject As GraphicOject
        Dim MyAngle As Single

        For i As Double = 1 To Val(NumberTextBox.Text) - 1
            MyAngle = MyAngle + Val(AngleBetweenTextBox.Text)
            For GraphicIndex As Integer = 0 To StartUp.MyTopForm.MyCutCopyPasteGraphic.Count - 1
                ' Deep copy, so each rotation leaves the buffered original untouched.
                NewGraphicObject = StartUp.MyNewCurrentDocument.MyCanvasControl.CopyBySerialization(StartUp.MyTopForm.MyCutCopyPasteGraphic(GraphicIndex))
                NewGraphicObject.InitializeComponents()
                ' Only fills carry a stitch angle; it turns with the copy and is brought back
                ' under 360 by one subtraction.
                If NewGraphicObject.TypeOfStichLine = "Fill" Then
                    NewGraphicObject.Angle += MyAngle
                    If NewGraphicObject.Angle >= 360 Then
                        NewGraphicObject.Angle -= 360
                    End If
                End If

                ' The centre's Y is negated back into canvas coordinates, undoing the negation in
                ' UpdateDialog. Path points, jump anchors and each child's path points are all
                ' rotated, so the parts stay aligned.
                NewGraphicObject.PathPoints = (Misc.RotatePoints(NewGraphicObject.PathPoints, New PointF(Val(XTextBox.Text), -Val(YTextBox.Text)), -MyAngle))
                NewGraphicObject.JumpAnchorPoints = Misc.RotatePoints(NewGraphicObject.JumpAnchorPoints, New PointF(Val(XTextBox.Text), -Val(YTextBox.Text)), -MyAngle)
                For Each MyChild As GraphicOject In NewGraphicObject.ChildGraphic
                    MyChild.PathPoints = (Misc.RotatePoints(MyChild.PathPoints, New PointF(Val(XTextBox.Text), -Val(YTextBox.Text)), -MyAngle))
                Next

                ' The rotated object is serialized once more before being added, then initialized
                ' along with its children.
                StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Add(StartUp.MyNewCurrentDocument.MyCanvasControl.CopyBySerialization(NewGraphicObject))
                StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.InitializeComponents()
                StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.Selected = True

                For Each MyChild As GraphicOject In StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.ChildGraphic
                    MyChild.InitializeComponents()
                Next

            Next
        Next
    End Sub

    ''' <summary>
    ''' Shows the result with path points only, removes graph objects, then builds the copies and
    ''' records an undo step.
    ''' </summary>
    Private Sub PreviewButton_Click(sender As Object, e As EventArgs) Handles PreviewButton.Click
        UpdateVariables()
        StartUp.MyTopForm.StichLinesMenu.Checked = False
        StartUp.MyTopForm.StichPointsMenu.Checked = False
        StartUp.MyTopForm.PathPointsMenu.Checked = True
        StartUp.MyTopForm.DeleteGraphObjects()
        PatternOjects()
        StartUp.MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
        GraphicsCreated = True
    End Sub

    Private Sub ZoomInButton_Click(sender As Object, e As EventArgs) Handles ZoomInButton.Click
        StartUp.MyTopForm.ZoomIn()
    End Sub
    Private Sub ZoomOutButton_Click(sender As Object, e As EventArgs) Handles ZoomOutButton.Click
        StartUp.MyTopForm.ZoomOut()
    End Sub
    Private Sub PanUpButton_Click(sender As Object, e As EventArgs) Handles PanUpButton.Click
        ' Each pan moves the canvas origin by 100 units on one axis.
        StartUp.MyNewCurrentDocument.MyCanvasControl.CanvasStartX += 0
        StartUp.MyNewCurrentDocument.MyCanvasControl.CanvasStartY += -100

        UpdateMyNewCurrentDocument()
    End Sub
    Private Sub PanDownButton_Click(sender As Object, e As EventArgs) Handles PanDownButton.Click
        StartUp.MyNewCurrentDocument.MyCanvasControl.CanvasStartX += 0
        StartUp.MyNewCurrentDocument.MyCanvasControl.CanvasStartY += 100

        UpdateMyNewCurrentDocument()
    End Sub
    Private Sub PanRightButton_Click(sender As Object, e As EventArgs) Handles PanRightButton.Click
        StartUp.MyNewCurrentDocument.MyCanvasControl.CanvasStartX += 100
        StartUp.MyNewCurrentDocument.MyCanvasControl.CanvasStartY += 0

        UpdateMyNewCurrentDocument()
    End Sub
    Private Sub PanLeftButton_Click(sender As Object, e As EventArgs) Handles PanLeftButton.Click
        StartUp.MyNewCurrentDocument.MyCanvasControl.CanvasStartX += -100
        StartUp.MyNewCurrentDocument.MyCanvasControl.CanvasStartY += 0

        UpdateMyNewCurrentDocument()
    End Sub


    ''' <summary>
    ''' Flags every object's path for rebuilding before repainting, so the new view origin is
    ''' applied.
    ''' </summary>
    Public Sub UpdateMyNewCurrentDocument()
        For Each MyGraphicOject As GraphicOject In StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects
            MyGraphicOject.PathNeedsUpdate = True
        Next

        StartUp.MyNewCurrentDocument.MyCanvasControl.UpdateThumbnailGrid = True
        StartUp.MyNewCurrentDocument.MyCanvasControl.PaintMe()
    End Sub

    Private Sub ArcRadioButton_Click(sender As Object, e As EventArgs) Handles ArcRadioButton.Click
        StartUp.AppSettings.CircularPattern.ArcOrCenter = 0

        ' UpdateDialog reloads every box from the settings; the KeyUp handlers keep those settings
        ' current, so no typed value is lost.
        UpdateDialog()
    End Sub

    Private Sub CenterRadioButton_Click(sender As Object, e As EventArgs) Handles CenterRadioButton.Click
        StartUp.AppSettings.CircularPattern.ArcOrCenter = 1

        UpdateDialog()
    End Sub

    Private Sub TotalAngleTextBox_KeyUp(sender As Object, e As EventArgs) Handles TotalAngleTextBox.KeyUp
        Try
            ' Keeps the total fixed: e.g. 360 over 4 copies gives 90 between. A box holding
            ' non-numeric text throws on conversion, and the error leaves the other box as it was.
            AngleBetweenTextBox.Text = TotalAngleTextBox.Text / NumberTextBox.Text
        Catch ex As Exception

        End Try
        UpdateVariables()
    End Sub
    Private Sub AngleBetweenTextBox_KeyUp(sender As Object, e As EventArgs) Handles AngleBetweenTextBox.KeyUp
        Try
            ' Keeps the angle between fixed: e.g. 45 times 8 gives a total of 360.
            TotalAngleTextBox.Text = AngleBetweenTextBox.Text * NumberTextBox.Text
        Catch ex As Exception

        End Try
        UpdateVariables()
    End Sub
    Private Sub NumberTextBox_KeyUp(sender As Object, e As EventArgs) Handles NumberTextBox.KeyUp
        Try
            ' A new count keeps the total: 360 with 6 copies gives 60 between, then the total is
            ' recomputed from that, 60 times 6.
            AngleBetweenTextBox.Text = TotalAngleTextBox.Text / NumberTextBox.Text
            TotalAngleTextBox.Text = AngleBetweenTextBox.Text * NumberTextBox.Text
        Catch ex As Exception

        End Try
        UpdateVariables()
    End Sub

    Private Sub RadiusTextBox_KeyUp(sender As Object, e As KeyEventArgs) Handles RadiusTextBox.KeyUp
        UpdateVariables()
    End Sub
    Private Sub StartAngleTextBox_KeyUp(sender As Object, e As KeyEventArgs) Handles StartAngleTextBox.KeyUp
        UpdateVariables()
    End Sub
    Private Sub XTextBox_KeyUp(sender As Object, e As EventArgs) Handles XTextBox.KeyUp
        UpdateVariables()
    End Sub

    Private Sub YTextBox_KeyUp(sender As Object, e As EventArgs) Handles YTextBox.KeyUp
        UpdateVariables()
    End Sub

    ''' <summary>
    ''' Stores the boxes and sets the picking mode before closing, so FormClosed leaves the canvas
    ''' picking and the next Load skips copying the graphics.
    ''' </summary>
    Private Sub ChooseCenterButton_Click(sender As Object, e As EventArgs) Handles ChooseCenterButton.Click

        UpdateVariables()

        StartUp.MyTopForm.DeleteGraphObjects()
        StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "CircularPatternSelectCenter"
        StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.CircularPatternPickPoint

        Me.Close()
    End Sub

    Private Sub SnapOnOffButton_Click(sender As Object, e As EventArgs) Handles SnapOnOffButton.Click
        StartUp.MyTopForm.ToggleSnap()
        ' Refreshes the button text to the new snap state.
        UpdateDialog()
    End Sub
End Class
