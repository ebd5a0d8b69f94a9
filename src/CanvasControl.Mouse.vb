Imports System.Runtime.InteropServices
Imports System.Drawing.Drawing2D

Partial Public Class CanvasControl
    Inherits UserControl

#Region "Variables"

    ''' <summary>
    ''' Where the right button went down. A right drag farther than a few pixels from here counts as
    ''' a pan, and the right release then holds back the full menu.
    ''' </summary>
    Public PanStartMousePoint As New PointF

#End Region

#Region "Panning"

    ''' <summary>
    ''' Moves the canvas by the mouse travel since LastMousePoint: the right drag in every mode and
    ''' the left drag in Pan mode. UpdateGraphicsNow rebuilds every path, because paths move to the
    ''' screen only when rebuilt.
    ''' </summary>
    Private Sub PanCanvasWithMouse(MousePoint As PointF)
        CanvasStartX += MousePoint.X - LastMousePoint.X
        CanvasStartY += MousePoint.Y - LastMousePoint.Y
        LastMousePoint = MousePoint
        UpdateGraphicsNow()
    End Sub

#End Region

#Region "Columns"

    ''' <summary>
    ''' Starts a satin column: a manual satin whose ChildGraphic(0) is the inside rail and
    ''' ChildGraphic(1) the outside rail. The rails stay point for point with the parent.
    ''' </summary>
    Public Sub CreateNewColumnObject()
        CreateNewGraphObject()
        MyCurrentGraphObject.TypeOfStichLine = "Satin"
        MyCurrentGraphObject.SatinManual = True
        For Rail = 0 To 1
            MyCurrentGraphObject.ChildGraphic.Add(New GraphicOject)
            MyCurrentGraphObject.ChildGraphic.Last.InitializeComponents()
            MyCurrentGraphObject.ChildGraphic.Last.SetToDefaults()
        Next
        CurrentColumnPoint = 0
        CurrentBiezerPoint0 = 0
        CurrentBiezerPoint1 = 0
        ColumnPoints0.Clear()
        ColumnPoints1.Clear()
    End Sub

    ''' <summary>
    ''' Clicks alternate between the rails: an even CurrentColumnPoint places the inside point, an
    ''' odd one the outside point of the same index. The inside click adds the point to the parent
    ''' and to both rails, so all three keep the same count; the outside click then moves the
    ''' outside rail's point to the click and the parent's point midway between the rails. A curved
    ''' column takes its point types from the curve cycle, which moves on once a pair is placed.
    ''' </summary>
    Private Sub AddColumnPoint(P As PointF)
        Dim Inside As GraphicOject = MyCurrentGraphObject.ChildGraphic(0)
        Dim Outside As GraphicOject = MyCurrentGraphObject.ChildGraphic(1)
        ' A line column places end points only.
        Dim BiezerPoint As Integer = 0
        If StartUp.MyTopForm.CurveColumnMenu.Checked Then BiezerPoint = CurrentBiezerPoint0
        If IsOdd(CurrentColumnPoint) Then
            Dim Last As Integer = MyCurrentGraphObject.PathPoints.Count - 1
            Outside.PathPoints(Last) = P
            MyCurrentGraphObject.PathPoints(Last) = New PointF((Inside.PathPoints(Last).X + P.X) / 2, (Inside.PathPoints(Last).Y + P.Y) / 2)
            AddToSegment(ColumnPoints1, BiezerPoint, P)
            If StartUp.MyTopForm.CurveColumnMenu.Checked Then
                CurrentBiezerPoint0 = NextBiezerPoint(CurrentBiezerPoint0)
                CurrentBiezerPoint1 = CurrentBiezerPoint0
            End If
        Else
            For Each Graphic As GraphicOject In {MyCurrentGraphObject, Inside, Outside}
                AddPoint(Graphic, P, CurvePointType(BiezerPoint))
            Next
            AddToSegment(ColumnPoints0, BiezerPoint, P)
        End If
        CurrentColumnPoint += 1
        UpdateColumnStatusText()
        MyCurrentGraphObject.PathNeedsUpdate = True
        RedrawAll(MyCurrentGraphObject)
    End Sub

    ''' <summary>
    ''' Drops the last point of the object being drawn and of its column rails, from PathPoints,
    ''' PointTypes and NodeSnaps alike.
    ''' </summary>
    Public Sub RemoveLastCreatedPoint()
        For Each Graphic As GraphicOject In {MyCurrentGraphObject}.Concat(MyCurrentGraphObject.ChildGraphic)
            Graphic.PathPoints.RemoveAt(Graphic.PathPoints.Count - 1)
            Graphic.PointTypes.RemoveAt(Graphic.PointTypes.Count - 1)
            If Graphic.NodeSnaps.Count > Graphic.PathPoints.Count Then Graphic.NodeSnaps.RemoveAt(Graphic.NodeSnaps.Count - 1)
        Next
    End Sub

    ''' <summary>
    ''' The column status text: the rail by CurrentColumnPoint and the point type by
    ''' CurrentBiezerPoint0, shown after each column click and after Delete Last Point.
    ''' </summary>
    Public Sub UpdateColumnStatusText()
        If IsOdd(CurrentColumnPoint) Then
            Select Case CurrentBiezerPoint0
                Case 0, 3
                    StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.Resources.OutsideCurveColumnEndPoint
                Case 1, 2
                    StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.Resources.OutsideCurveColumnControlPoint
            End Select
        Else
            Select Case CurrentBiezerPoint0
                Case 0, 3
                    StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.Resources.InsideCurveColumnEndPoint
                Case 1, 2
                    StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.Resources.InsideCurveColumnControlPoint
            End Select
        End If
    End Sub

#End Region

#Region "Mouse Events"

    'Mouse down. Starts the right-drag pan in every mode and the left drags of the modes.
    Private Sub CanvasControl_MouseDown(sender As Object, e As MouseEventArgs) Handles Me.MouseDown
        Try
            ' The shortcuts of Me_KeyDown and the Ctrl/Shift snap flags need the keyboard focus.
            Me.Focus()
            CurrentMousePoint = New PointF(e.X, e.Y)
            If e.Button = Windows.Forms.MouseButtons.Right Then
                LastMousePoint = CurrentMousePoint
                PanStartMousePoint = CurrentMousePoint
                PanActivated = True
            ElseIf e.Button = Windows.Forms.MouseButtons.Left Then
                SnapMousePoint()
                LeftMouseDownByMode(e)
            End If
        Catch ex As Exception
        End Try
    End Sub

    'Mouse move. Pans, snaps, then lets the mode follow the mouse.
    Private Sub CanvasControl_MouseMove(sender As Object, e As MouseEventArgs) Handles Me.MouseMove
        Try
            CurrentMousePoint = New PointF(e.X, e.Y)
            If e.Button = Windows.Forms.MouseButtons.Right And PanActivated Then
                If Math.Abs(e.X - PanStartMousePoint.X) + Math.Abs(e.Y - PanStartMousePoint.Y) > 3 Then RightMousePanJustOccured = True
                PanCanvasWithMouse(CurrentMousePoint)
            End If
            SnapMousePoint()
            MouseMoveByMode(e)
            ' In the handle-picking modes the cursor becomes a crosshair over a handle.
            If StartUp.MyTopForm.IsOverHighlightedActive Then
                If IsOverWhichCurveAndHandle(Me, 0, 0, 0, False) Then
                    Cursor = Cursors.Cross
                Else
                    Cursor = Cursors.Default
                End If
            End If
            ' The redraw shows the rubber band, the handle under the mouse, the guide marker and
            ' the X/Y read-outs. A pan has redrawn already.
            If Not (PanActivated Or (CurrentMode = "Pan" And MoveActivated)) Then RedrawJustObjects()
        Catch ex As Exception
        End Try
    End Sub

    'Mouse up. Used to handle Mouse release events. 
    Private Sub CanvasControl_MouseUp(sender As Object, e As MouseEventArgs) Handles Me.MouseUp

        'Makes sure that we have the most current mouse positions
        CurrentMousePoint = New PointF(e.X, e.Y)
        ' Converts the control position to drawing coordinates by removing the canvas offset and
        ' dividing by zoom. Example: X 300, CanvasStartX 100 and zoom 2 give 100. Dividing a
        ' Single by a zero zoom gives infinity or NaN, not an exception.
        CurrentTransformedMousePoint = New PointF((CurrentMousePoint.X - CanvasStartX) / CurrentZoomValue, (CurrentMousePoint.Y - CanvasStartY) / CurrentZoomValue)

        'Left mouse click. The lines above took the raw position, so the snaps are applied again.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Try
                SnapMousePoint()
                LastClickMousePoint = CurrentMousePoint
                LeftMouseUpByMode(e)
            Catch ex As Exception
            End Try
        End If


        'RightMouse click subroutine. Behavior of right mouse click depends on the current mode
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Select Case CurrentMode
                ' point and path tools: the right release spaces the picked points; after a pan it
                ' does nothing.
                Case "SpacePointsEquallyVertically", "SpacePointsEquallyHorizontally", "SpacePointsEquallyBoth"
                    If Not RightMousePanJustOccured Then SpacePickedPoints()
                ' curve and object tools: the right click spaces the picked curves.
                Case "SpaceCurveEquallyVertical", "SpaceCurveEquallyHorizontal", "SpaceCurveEquallyBoth"
                    If Not RightMousePanJustOccured Then SpaceCurvesEqually()
                Case "Creating"
                    'Allow right mouse clicking on graphics object undo points
                    Dim MyContextStrip As ContextMenuStrip = New ContextMenuStrip
                    Dim EndDrawing As ToolStripItem
                    Dim ContinueDrawing As ToolStripItem
                    Dim SwitchToLine As ToolStripItem
                    Dim SwitchToCurve As ToolStripItem
                    Dim SwitchToColumnLine As ToolStripItem
                    Dim SwitchToColumnCurve As ToolStripItem
                    Dim ToggleSnap As ToolStripItem
                    Dim DeleteLastPoint As ToolStripItem

                    Dim SnapText As String
                    If StartUp.MyTopForm.SnapToHoopMenu.Checked = True Then
                        SnapText = "Turn Snap Off"
                    Else
                        SnapText = "Turn Snap On"
                    End If
                    ContinueDrawing = MyContextStrip.Items.Add("Continue Drawing")
                    SwitchToLine = MyContextStrip.Items.Add("Switch To Line                       L")
                    SwitchToCurve = MyContextStrip.Items.Add("Switch To Curve                    C")
                    SwitchToColumnLine = MyContextStrip.Items.Add("Switch To Line Column        Shift+L")
                    SwitchToColumnCurve = MyContextStrip.Items.Add("Switch To Curve Column     Shift+C")
                    ToggleSnap = MyContextStrip.Items.Add(SnapText)
                    DeleteLastPoint = MyContextStrip.Items.Add("Delete Last Point")
                    EndDrawing = MyContextStrip.Items.Add("End Drawing")

                    ContinueDrawing.Image = StartUp.MyTopForm.ContinueIconMenu.Image
                    SwitchToLine.Image = StartUp.MyTopForm.LineMenu.Image
                    SwitchToCurve.Image = StartUp.MyTopForm.CurveMenu.Image
                    SwitchToColumnLine.Image = StartUp.MyTopForm.LineColumnMenu.Image
                    SwitchToColumnCurve.Image = StartUp.MyTopForm.CurveColumnMenu.Image
                    If StartUp.MyTopForm.SnapToHoopMenu.Checked = True Then
                        ToggleSnap.Image = StartUp.MyTopForm.SnapOnIconMenu.Image
                    Else
                        ToggleSnap.Image = StartUp.MyTopForm.SnapOffIconMenu.Image
                    End If
                    DeleteLastPoint.Image = StartUp.MyTopForm.DeleteButtonMenu.Image
                    EndDrawing.Image = StartUp.MyTopForm.OKIconMenu.Image

                    ' These tags are the keys the click handler dispatches on; changing one here
                    ' means changing its Case there.
                    ContinueDrawing.Tag = 1
                    SwitchToLine.Tag = 2
                    SwitchToCurve.Tag = 3
                    SwitchToColumnLine.Tag = 4
                    SwitchToColumnCurve.Tag = 5
                    ToggleSnap.Tag = 6
                    DeleteLastPoint.Tag = 7
                    EndDrawing.Tag = 8

                    AddHandler ContinueDrawing.Click, AddressOf Me.CreatingLineOrCurveRightMouseClick
                    AddHandler SwitchToLine.Click, AddressOf Me.CreatingLineOrCurveRightMouseClick
                    AddHandler SwitchToCurve.Click, AddressOf Me.CreatingLineOrCurveRightMouseClick
                    AddHandler SwitchToColumnLine.Click, AddressOf Me.CreatingLineOrCurveRightMouseClick
                    AddHandler SwitchToColumnCurve.Click, AddressOf Me.CreatingLineOrCurveRightMouseClick
                    AddHandler ToggleSnap.Click, AddressOf Me.CreatingLineOrCurveRightMouseClick
                    AddHandler DeleteLastPoint.Click, AddressOf Me.CreatingLineOrCurveRightMouseClick
                    AddHandler EndDrawing.Click, AddressOf Me.CreatingLineOrCurveRightMouseClick

                    ' The menu opens at the mouse, in screen coordinates.
                    MyContextStrip.Show(Me.PointToScreen(e.Location))

            
                ' Same items and tags as Creating, but clicks go to the column handler, which also
                ' trims both side paths.
                Case "CreatingColumn"
                    Dim MyContextStrip As ContextMenuStrip = New ContextMenuStrip
                    Dim EndDrawing As ToolStripItem
                    Dim ContinueDrawing As ToolStripItem
                    Dim SwitchToLine As ToolStripItem
                    Dim SwitchToCurve As ToolStripItem
                    Dim SwitchToColumnLine As ToolStripItem
                    Dim SwitchToColumnCurve As ToolStripItem
                    Dim ToggleSnap As ToolStripItem
                    Dim DeleteLastPoint As ToolStripItem

                    Dim SnapText As String
                    If StartUp.MyTopForm.SnapToHoopMenu.Checked = True Then
                        SnapText = "Turn Snap Off"
                    Else
                        SnapText = "Turn Snap On"
                    End If
                    ContinueDrawing = MyContextStrip.Items.Add("Continue Drawing")
                    SwitchToLine = MyContextStrip.Items.Add("Switch To Line        L")
                    SwitchToCurve = MyContextStrip.Items.Add("Switch To Curve       C")
                    SwitchToColumnLine = MyContextStrip.Items.Add("Switch To Line Column   Shift+L")
                    SwitchToColumnCurve = MyContextStrip.Items.Add("Switch To Curve Column   Shift+C")
                    ToggleSnap = MyContextStrip.Items.Add(SnapText)
                    DeleteLastPoint = MyContextStrip.Items.Add("Delete Last Point")
                    EndDrawing = MyContextStrip.Items.Add("End Drawing")

                    ContinueDrawing.Image = StartUp.MyTopForm.ContinueIconMenu.Image
                    SwitchToLine.Image = StartUp.MyTopForm.LineMenu.Image
                    SwitchToCurve.Image = StartUp.MyTopForm.CurveMenu.Image
                    SwitchToColumnLine.Image = StartUp.MyTopForm.LineColumnMenu.Image
                    SwitchToColumnCurve.Image = StartUp.MyTopForm.CurveColumnMenu.Image

                    If StartUp.MyTopForm.SnapToHoopMenu.Checked = True Then
                        ToggleSnap.Image = StartUp.MyTopForm.SnapOnIconMenu.Image
                    Else
                        ToggleSnap.Image = StartUp.MyTopForm.SnapOffIconMenu.Image
                    End If
                    DeleteLastPoint.Image = StartUp.MyTopForm.DeleteButtonMenu.Image
                    EndDrawing.Image = StartUp.MyTopForm.OKIconMenu.Image

                    ContinueDrawing.Tag = 1
                    SwitchToLine.Tag = 2
                    SwitchToCurve.Tag = 3
                    SwitchToColumnLine.Tag = 4
                    SwitchToColumnCurve.Tag = 5
                    ToggleSnap.Tag = 6
                    DeleteLastPoint.Tag = 7
                    EndDrawing.Tag = 8

                    AddHandler ContinueDrawing.Click, AddressOf Me.CreatingLineOrCurveColumnRightMouseClick
                    AddHandler SwitchToLine.Click, AddressOf Me.CreatingLineOrCurveColumnRightMouseClick
                    AddHandler SwitchToCurve.Click, AddressOf Me.CreatingLineOrCurveColumnRightMouseClick
                    AddHandler SwitchToColumnLine.Click, AddressOf Me.CreatingLineOrCurveColumnRightMouseClick
                    AddHandler SwitchToColumnCurve.Click, AddressOf Me.CreatingLineOrCurveColumnRightMouseClick
                    AddHandler ToggleSnap.Click, AddressOf Me.CreatingLineOrCurveColumnRightMouseClick
                    AddHandler DeleteLastPoint.Click, AddressOf Me.CreatingLineOrCurveColumnRightMouseClick
                    AddHandler EndDrawing.Click, AddressOf Me.CreatingLineOrCurveColumnRightMouseClick

                    MyContextStrip.Show(Me.PointToScreen(e.Location))

                ' The mode is reset before the dialog opens, so the next right release is handled
                ' as Selecting.
                Case "AddingSectionStartPath"
                    CurrentMode = "Selecting"
                    'Adding a graphic to a section
                    For Each graphic In StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects
                        ' Only the first selected graphic is changed; the Exit For below stops
                        ' after it.
                        If graphic.Selected = True Then
                            For i = 0 To graphic.ChildGraphic.Count - 1
                                ' Only the first child with the same SectionID is replaced. If
                                ' none matches, nothing is replaced but the update flags below are
                                ' still set.
                                If graphic.ChildGraphic(i).SectionID = MyCurrentGraphObject.SectionID Then
                                    ' The child slot takes the result of CopyBySerialization,
                                    ' which is then set up as a single as-drawn start path.
                                    graphic.ChildGraphic(i) = CopyBySerialization(MyCurrentGraphObject)
                                    graphic.ChildGraphic(i).InitializeComponents()
                                    graphic.ChildGraphic(i).TypeOfStichLine = "AsDrawnSingle"
                                    graphic.ChildGraphic(i).StichLength = 25.0
                                    graphic.ChildGraphic(i).IsSectionStartPath = True
                                    Exit For
                                End If
                            Next
                            graphic.PathNeedsUpdate = True
                            graphic.StichesNeedUpdate = True
                            Exit For
                        End If
                    Next
                    StartUp.MyNewCurrentDocument.MyCanvasControl.RedrawJustObjects()
                    ' Set before the modal section dialog opens.
                    StartUp.MyNewCurrentDocument.MyCanvasControl.EditingSectionOrders = True
                    SectionSorting.ShowDialog()
                ' Every path point of the drawn object is appended to the first selected graphic's
                ' anchors. Existing anchors are kept and repeats are not checked, so doing this
                ' twice adds the points twice. An empty path adds nothing but still sets the
                ' update flags.
                Case "AddingJumpAnchorPoints"
                    CurrentMode = "Selecting"
                    For Each graphic In StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects
                        If graphic.Selected = True Then
                            For i = 0 To MyCurrentGraphObject.PathPoints.Count - 1
                                ' PointF is a structure, so each anchor holds its own coordinates.
                                graphic.JumpAnchorPoints.Add(New PointF(MyCurrentGraphObject.PathPoints(i).X, MyCurrentGraphObject.PathPoints(i).Y))
                            Next
                            graphic.PathNeedsUpdate = True
                            graphic.StichesNeedUpdate = True
                            Exit For
                        End If
                    Next
                    StartUp.MyNewCurrentDocument.MyCanvasControl.RedrawJustObjects()
                    EditJumpsForm.ShowDialog()
                Case Else
                    Dim MyContextStrip As ContextMenuStrip = New ContextMenuStrip
                    Dim OptionExists As Boolean = False

                    'Allow right mouse panning for selected object points
                    If PointSelected = True Then
                        Dim PathPoint As ToolStripItem
                        Dim SatinInnerPoint As ToolStripItem
                        Dim SatinOuterPoint As ToolStripItem

                        PathPoint = MyContextStrip.Items.Add("Path Point")
                        SatinInnerPoint = MyContextStrip.Items.Add("Inside Satin Point")
                        SatinOuterPoint = MyContextStrip.Items.Add("Outside Satin Point")

                        ' The MouseModes values here and below share HandleRightMouseClick, so each
                        ' number must stay unique across both sets.
                        PathPoint.Tag = MouseModes.PathPoint
                        SatinInnerPoint.Tag = MouseModes.InsideSatinPoint
                        SatinOuterPoint.Tag = MouseModes.OutsideSatinPoint

                        AddHandler PathPoint.Click, AddressOf Me.HandleRightMouseClick
                        AddHandler SatinInnerPoint.Click, AddressOf Me.HandleRightMouseClick
                        AddHandler SatinOuterPoint.Click, AddressOf Me.HandleRightMouseClick

                        OptionExists = True

                    End If
                    ' Suppression hides only the full list. If a point is selected, its three
                    ' point-type items still show.
                    If RightMousePanJustOccured = False Then
                        'Only show the full right click menu if the menu wasn't
                        'shown during a pan change led by changing the size of the viewing area. 
                        Dim SnapText As String
                        If StartUp.MyTopForm.SnapToHoopMenu.Checked = True Then
                            SnapText = "Turn Snap Off                           Shift+S"
                        Else
                            SnapText = "Turn Snap On                            Shift+S"
                        End If

                        Dim UnSelectAll As ToolStripItem
                        Dim SelectAll As ToolStripItem
                        Dim UnSelectCurve As ToolStripItem
                        Dim SelectCurve As ToolStripItem
                        Dim EditPoints As ToolStripItem
                        Dim MoveGraphic As ToolStripItem
                        Dim ScaleUsingTwoPoints As ToolStripItem
                        Dim AlignPointXY As ToolStripItem
                        Dim AlignCurvesXY As ToolStripItem
                        Dim AlignCurveToGrid As ToolStripItem
                        Dim DeleteLineOrCurveBefore As ToolStripItem
                        Dim AddLineBefore As ToolStripItem
                        Dim AddCurveBefore As ToolStripItem
                        Dim FreeRotate As ToolStripItem
                        Dim ToggleSnap As ToolStripItem

                        UnSelectAll = MyContextStrip.Items.Add("Unselect All                              Ctrl+Shift+A")
                        SelectAll = MyContextStrip.Items.Add("Select All                                   Ctrl+A")
                        UnSelectCurve = MyContextStrip.Items.Add("Unselect Curve                         Shift+A")
                        SelectCurve = MyContextStrip.Items.Add("Select Curve                             A")
                        EditPoints = MyContextStrip.Items.Add("Edit Points                                E")
                        MoveGraphic = MyContextStrip.Items.Add("Move                                         M")
                        ScaleUsingTwoPoints = MyContextStrip.Items.Add("Scale Using Two Points           S")
                        AlignPointXY = MyContextStrip.Items.Add("Align Point XY")
                        AlignCurvesXY = MyContextStrip.Items.Add("Align Curves XY")
                        AlignCurveToGrid = MyContextStrip.Items.Add("Align Curve XY To grid           G")
                        DeleteLineOrCurveBefore = MyContextStrip.Items.Add("Delete Line Or Curve Before   D")
                        AddLineBefore = MyContextStrip.Items.Add("Add Line Before                        Insert+L")
                        AddCurveBefore = MyContextStrip.Items.Add("Add Curve Before                     Insert+C")
                        FreeRotate = MyContextStrip.Items.Add("Rotate Using Two Points         R")
                        ToggleSnap = MyContextStrip.Items.Add(SnapText)


                        UnSelectAll.Image = StartUp.MyTopForm.UnSelectAllMenuItem.Image
                        SelectAll.Image = StartUp.MyTopForm.SelectAllMenuItem.Image
                        UnSelectCurve.Image = StartUp.MyTopForm.UnselectMenu.Image
                        SelectCurve.Image = StartUp.MyTopForm.SelectMenu.Image
                        EditPoints.Image = StartUp.MyTopForm.ModifyPointsMenu.Image
                        MoveGraphic.Image = StartUp.MyTopForm.MoveGraphicMenu.Image
                        ScaleUsingTwoPoints.Image = StartUp.MyTopForm.ScaleUsingTwoPointsMenu.Image
                        AlignPointXY.Image = StartUp.MyTopForm.AlignPointXYMenu.Image
                        AlignCurvesXY.Image = StartUp.MyTopForm.AlignCurvesXYMenu.Image
                        AlignCurveToGrid.Image = StartUp.MyTopForm.AlignCurveToGridMenu.Image
                        DeleteLineOrCurveBefore.Image = StartUp.MyTopForm.DeleteLineOrCurveBeforeMenu.Image
                        AddLineBefore.Image = StartUp.MyTopForm.AddLineBeforeMenu.Image
                        AddCurveBefore.Image = StartUp.MyTopForm.AddCurveBeforeMenu.Image
                        FreeRotate.Image = StartUp.MyTopForm.FreeRotateMenu.Image

                        If StartUp.MyTopForm.SnapToHoopMenu.Checked = True Then
                            ToggleSnap.Image = StartUp.MyTopForm.SnapOnIconMenu.Image
                        Else
                            ToggleSnap.Image = StartUp.MyTopForm.SnapOffIconMenu.Image
                        End If

                        UnSelectAll.Tag = MouseModes.UnselectAll
                        SelectAll.Tag = MouseModes.SelectAll
                        UnSelectCurve.Tag = MouseModes.SetUnSelecting
                        SelectCurve.Tag = MouseModes.SetSelecting
                        EditPoints.Tag = MouseModes.ModifyCurve
                        MoveGraphic.Tag = MouseModes.TranslateObject
                        ScaleUsingTwoPoints.Tag = MouseModes.ScaleByTwoClick
                        AlignPointXY.Tag = MouseModes.AlignPoint
                        AlignCurvesXY.Tag = MouseModes.AlignCurvesXY
                        AlignCurveToGrid.Tag = MouseModes.AlignCurveToGrid
                        DeleteLineOrCurveBefore.Tag = MouseModes.DeleteLines
                        AddLineBefore.Tag = MouseModes.AddLine
                        AddCurveBefore.Tag = MouseModes.AddCurve
                        FreeRotate.Tag = MouseModes.FreeRotate
                        ToggleSnap.Tag = MouseModes.ToggleSnap

                        AddHandler UnSelectAll.Click, AddressOf Me.HandleRightMouseClick
                        AddHandler SelectAll.Click, AddressOf Me.HandleRightMouseClick
                        AddHandler UnSelectCurve.Click, AddressOf Me.HandleRightMouseClick
                        AddHandler SelectCurve.Click, AddressOf Me.HandleRightMouseClick
                        AddHandler EditPoints.Click, AddressOf Me.HandleRightMouseClick
                        AddHandler MoveGraphic.Click, AddressOf Me.HandleRightMouseClick
                        AddHandler ScaleUsingTwoPoints.Click, AddressOf Me.HandleRightMouseClick
                        AddHandler AlignPointXY.Click, AddressOf Me.HandleRightMouseClick
                        AddHandler AlignCurvesXY.Click, AddressOf Me.HandleRightMouseClick
                        AddHandler AlignCurveToGrid.Click, AddressOf Me.HandleRightMouseClick
                        AddHandler DeleteLineOrCurveBefore.Click, AddressOf Me.HandleRightMouseClick
                        AddHandler AddLineBefore.Click, AddressOf Me.HandleRightMouseClick
                        AddHandler AddCurveBefore.Click, AddressOf Me.HandleRightMouseClick
                        AddHandler FreeRotate.Click, AddressOf Me.HandleRightMouseClick
                        AddHandler ToggleSnap.Click, AddressOf Me.HandleRightMouseClick

                        OptionExists = True
                    End If
                    ' With no point selected and a pan just done, no items were added and no menu
                    ' is shown.
                    If OptionExists = True Then
                        MyContextStrip.Show(Me.PointToScreen(e.Location))
                    End If
            End Select
            ' Cleared after every right release in every mode, so a pan suppresses the full menu
            ' for one release only. In the section and jump modes this runs only after the modal
            ' dialog closes.
            RightMousePanJustOccured = False
            PanActivated = False
        End If

    End Sub

    ''' <summary>
    ''' Left button down, by mode: the drags start here. Snapping has been applied.
    ''' </summary>
    Private Sub LeftMouseDownByMode(e As MouseEventArgs)
        Select Case CurrentMode
            Case "Pan"
                MoveActivated = True
                LastMousePoint = New PointF(e.X, e.Y)
            Case "Moving"
                MoveActivated = True
                LastTransformedMousePoint = ClickPoint()
            ' point and path tools
            Case "ModifyPoints"
                StartPointDrag()
        End Select
    End Sub

    ''' <summary>
    ''' Mouse move, by mode: the drags. Snapping has been applied; the canvas is redrawn after, with
    ''' the object being drawn and its rubber band.
    ''' </summary>
    Private Sub MouseMoveByMode(e As MouseEventArgs)
        Select Case CurrentMode
            Case "Pan"
                If MoveActivated Then PanCanvasWithMouse(New PointF(e.X, e.Y))
            Case "Moving"
                If MoveActivated Then MoveSelectedObjectsWithMouse()
            ' point and path tools
            Case "ModifyPoints"
                If MoveActivated Then DragPoint()
            ' curve and object tools
            Case "FreeRotate", "ScaleUsingTwoPoints"
                TwoPointToolMove(ClickPoint())
        End Select
    End Sub

    ''' <summary>
    ''' Left button released, by mode: the clicks and the ends of the drags. Snapping has been
    ''' applied, and ClickPoint gives the design point clicked.
    ''' </summary>
    Private Sub LeftMouseUpByMode(e As MouseEventArgs)
        Select Case CurrentMode
            Case "Creating"
                AddCreatingPoint(ClickPoint())
            Case "CreatingColumn"
                AddColumnPoint(ClickPoint())
            Case "Selecting"
                SelectItemAtClick()
            Case "Unselecting"
                UnSelectItems()
                RedrawJustObjects()
            Case "Pan"
                MoveActivated = False
            Case "Moving"
                ' One undo step for the whole drag.
                If MoveActivated Then
                    MoveActivated = False
                    UpdateUndoBuffer()
                End If
            Case "Image"
                AddImageCorner(ClickPoint())
            Case "Pasting"
                PasteAtClick(ClickPoint())
            Case "PastingStitches"
                PasteStitchesAtClick(ClickPoint())
            Case "AddingSectionStartPath", "AddingJumpAnchorPoints"
                AddPoint(MyCurrentGraphObject, ClickPoint(), "EndPoint")
                MyCurrentGraphObject.PathNeedsUpdate = True
                RedrawAll(MyCurrentGraphObject)
            Case "CircularPatternSelectCenter"
                SetCircularPatternCenter(ClickPoint())
            ' point and path tools
            Case "ModifyPoints"
                ' One undo step for the whole drag.
                If MoveActivated Then
                    MoveActivated = False
                    UpdateUndoBuffer()
                End If
            Case "AlignPointInX", "AlignPointInY", "AlignPointInXY", "MirrorPointInX", "MirrorPointInY", "AlignPointHorizontally", "AlignPointVertically"
                PickPointPair()
            Case "AlignPointToGrid"
                AlignPointToGrid()
            Case "SpacePointsEquallyVertically", "SpacePointsEquallyHorizontally", "SpacePointsEquallyBoth"
                AddPointToSpace()
            Case "RemoveLine"
                RemoveLine()
                RedrawJustObjects()
            Case "InsertLineBefore", "InsertCurveBefore", "InsertLineAfter", "InsertCurveAfter"
                InsertSegmentAtClick()
            Case "PickAPointOnCurve", "PickAPercentagePointOnCurve"
                AddEndPointOnCurve()
            Case "ReversePointOrder"
                ReverseAtClick()
            Case "SplitCurves"
                SplitAtClick()
            Case "JoinCurves"
                JoinAtClick()
            Case "AddHole", "AddGraphic", "AddUnderlay"
                PickChildGraphic(ObjectUnderMouse())
            Case "RemoveHole", "RemoveGraphic"
                ReleaseChildGraphic()
            Case "RemoveUnderlay"
                RemoveUnderlay(ObjectUnderMouse())
            Case "ReverseInsideOutside"
                ReverseInsideOutsideOrder(ObjectUnderMouse())
            ' curve and object tools
            Case "AlignCurveInX", "AlignCurveInY", "AlignCurveInXY", "AlignCurveToGrid"
                AlignCurves()
                RedrawJustObjects()
            Case "MirrorCurveInX", "MirrorCurveInY"
                MirrorCurve()
                RedrawJustObjects()
            Case "SpaceCurveEquallyVertical", "SpaceCurveEquallyHorizontal", "SpaceCurveEquallyBoth"
                PickCurveToSpace()
            Case "MirrorCurveAboutTwoPoints"
                MirrorAboutTwoPointsClick(ClickPoint())
            Case "Rotate"
                RotateSelectedObjects(StartUp.AppSettings.Defaults.RotationAngle, ClickPoint())
                UpdateUndoBuffer()
            Case "Scale"
                ScaleAtClick()
            Case "FreeRotate", "ScaleUsingTwoPoints"
                TwoPointToolClick(ClickPoint())
            Case "OffsetCurve"
                OffsetCurveClick(ClickPoint())
        End Select
    End Sub

    ''' <summary>
    ''' Applies the snaps to CurrentMousePoint: with Ctrl held to the end points of the objects,
    ''' with Shift held while drawing to the axis of the last click. Then it works out the design
    ''' point again, and its nearest grid point (AppSettings.Grid.SnapDistance apart, through the
    ''' design origin; with no distance, the design point itself).
    ''' </summary>
    Private Sub SnapMousePoint()
        If IsControlKeyPressed Then SnapToEndPoints()
        If IsShiftKeyPressed AndAlso (CurrentMode = "Creating" Or CurrentMode = "CreatingColumn") AndAlso MyCurrentGraphObject.PathPoints.Count > 0 Then SnapToPoints()
        CurrentTransformedMousePoint = New PointF((CurrentMousePoint.X - CanvasStartX) / CurrentZoomValue, (CurrentMousePoint.Y - CanvasStartY) / CurrentZoomValue)
        Dim SnapDistance As Single = StartUp.AppSettings.Grid.SnapDistance
        CurrentSnapToGridTransformedMousePoint = New PointF(CSng(Math.Round(CurrentTransformedMousePoint.X / SnapDistance) * SnapDistance),
                                                            CSng(Math.Round(CurrentTransformedMousePoint.Y / SnapDistance) * SnapDistance))
        If SnapDistance = 0 Then CurrentSnapToGridTransformedMousePoint = CurrentTransformedMousePoint
    End Sub

    ''' <summary>
    ''' The design point a click places: the grid point while Snap to Hoop is on.
    ''' </summary>
    Private Function ClickPoint() As PointF
        If StartUp.MyTopForm.SnapToHoopMenu.Checked Then Return CurrentSnapToGridTransformedMousePoint
        Return CurrentTransformedMousePoint
    End Function

    ''' <summary>
    ''' Adds a point of the given type, keeping PathPoints, PointTypes and NodeSnaps the same length.
    ''' </summary>
    Private Sub AddPoint(Graphic As GraphicOject, P As PointF, PointType As String)
        Graphic.PathPoints.Add(P)
        Graphic.PointTypes.Add(PointType)
        Graphic.NodeSnaps.Add(New NodeSnapsClass)
    End Sub

    ''' <summary>
    ''' The curve cycle, as the SVG import runs it: at 0 or 3 the click places an end point, at 1
    ''' and 2 a control point, and 3 goes on to 1.
    ''' </summary>
    Private Function CurvePointType(BiezerPoint As Integer) As String
        If BiezerPoint = 1 Or BiezerPoint = 2 Then Return "ControlPoint"
        Return "EndPoint"
    End Function

    Private Function NextBiezerPoint(BiezerPoint As Integer) As Integer
        If BiezerPoint = 3 Then Return 1
        Return BiezerPoint + 1
    End Function

    ''' <summary>
    ''' Keeps the points of the unfinished segment for the rubber band: an end point starts it anew.
    ''' </summary>
    Private Sub AddToSegment(Segment As List(Of PointF), BiezerPoint As Integer, P As PointF)
        If CurvePointType(BiezerPoint) = "EndPoint" Then Segment.Clear()
        Segment.Add(P)
    End Sub

    ''' <summary>
    ''' A click while drawing: a line adds an end point; a curve adds the point the curve cycle
    ''' gives and shows the status text for the next one.
    ''' </summary>
    Private Sub AddCreatingPoint(P As PointF)
        If StartUp.MyTopForm.CurveMenu.Checked Then
            AddPoint(MyCurrentGraphObject, P, CurvePointType(CurrentBiezerPoint0))
            AddToSegment(ColumnPoints0, CurrentBiezerPoint0, P)
            CurrentBiezerPoint0 = NextBiezerPoint(CurrentBiezerPoint0)
            Select Case CurrentBiezerPoint0
                Case 0, 3
                    StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.Resources.CurveCreateStep1
                Case 1, 2
                    StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.Resources.CurveCreateStep2
            End Select
        Else
            AddPoint(MyCurrentGraphObject, P, "EndPoint")
            AddToSegment(ColumnPoints0, 0, P)
            StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.Resources.LineCreateStep1
        End If
        MyCurrentGraphObject.PathNeedsUpdate = True
        RedrawAll(MyCurrentGraphObject)
    End Sub

    Private Sub SelectItemAtClick()
        Dim Hit As Boolean = SelectItems()
        RedrawJustObjects()
        If Hit Then ScrollToGraphicCell()
    End Sub

    ''' <summary>
    ''' Moves the selected objects, with their children and jump anchors, by the mouse travel since
    ''' LastTransformedMousePoint, as NudgeObjects does. The undo step is recorded on release.
    ''' </summary>
    Private Sub MoveSelectedObjectsWithMouse()
        Dim P As PointF = ClickPoint()
        Dim DX As Single = P.X - LastTransformedMousePoint.X
        Dim DY As Single = P.Y - LastTransformedMousePoint.Y
        LastTransformedMousePoint = P
        For Each Graphic As GraphicOject In MyGraphicObjects
            If Graphic.Selected And Not Graphic.ConstructionLine Then
                Graphic.PathPoints = TranslatePoints(Graphic.PathPoints.ToArray, DX, DY)
                Graphic.JumpAnchorPoints = TranslatePoints(Graphic.JumpAnchorPoints.ToArray, DX, DY)
                For Each Child As GraphicOject In Graphic.ChildGraphic
                    Child.PathPoints = TranslatePoints(Child.PathPoints.ToArray, DX, DY)
                Next
                Graphic.PathNeedsUpdate = True
            End If
        Next
    End Sub

    ''' <summary>
    ''' The first click places the image's top left corner, the second its right edge, which sizes
    ''' it; the image is then added to the document.
    ''' </summary>
    Private Sub AddImageCorner(P As PointF)
        AddPoint(MyCurrentGraphObject, P, "EndPoint")
        If MyCurrentGraphObject.PathPoints.Count < 2 Then
            MyCurrentGraphObject.PathNeedsUpdate = True
            RedrawAll(MyCurrentGraphObject)
        Else
            StartUp.MyTopForm.DoneDrawingAddGraphicToList()
        End If
    End Sub

    ''' <summary>
    ''' Pastes the copied objects so that the first point of the first one lands on the click.
    ''' </summary>
    Private Sub PasteAtClick(P As PointF)
        If StartUp.MyTopForm.MyCutCopyPasteGraphic.Count = 0 Then Exit Sub
        Dim First As PointF = StartUp.MyTopForm.MyCutCopyPasteGraphic(0).PathPoints(0)
        StartUp.MyTopForm.Paste(P.X - First.X, P.Y - First.Y)
        UpdateUndoBuffer()
        StartUp.MyTopForm.SelectingItems()
    End Sub

    ''' <summary>
    ''' Pastes the copied stitches to a new path that starts at the click.
    ''' </summary>
    Private Sub PasteStitchesAtClick(P As PointF)
        If StartUp.MyTopForm.CopiedStitches.Count = 0 Then Exit Sub
        Dim First As PointF = StartUp.MyTopForm.CopiedStitches(0)
        StartUp.MyTopForm.PasteStitches(P.X - First.X, P.Y - First.Y)
        StartUp.MyTopForm.SelectingItems()
    End Sub

    ''' <summary>
    ''' Stores the clicked centre for the circular pattern, with Y negated as the dialog shows it,
    ''' and opens the dialog again.
    ''' </summary>
    Private Sub SetCircularPatternCenter(P As PointF)
        StartUp.AppSettings.CircularPattern.X = P.X
        StartUp.AppSettings.CircularPattern.Y = -P.Y
        StartUp.AppSettings.CircularPattern.ArcOrCenter = 1
        CircularPatternForm.Show()
    End Sub

    ''' <summary>
    ''' Hit test of CurrentMousePoint against the handles of the objects whose handles are shown
    ''' (selected, or all with Show All Handles), then against their children's handles (not for
    ''' Lettering). On a hit it sets the indexes and returns True; on a miss it returns False and
    ''' leaves them as they were.
    ''' </summary>
    Public Function IsOverWhichCurveAndHandle(Canvas As CanvasControl, ByRef Curve As Integer, ByRef ChildCurve As Integer, ByRef Handle As Integer, ByRef IsChild As Boolean) As Boolean
        For i = 0 To Canvas.MyGraphicObjects.Count - 1
            Dim Graphic As GraphicOject = Canvas.MyGraphicObjects(i)
            If Graphic.Hide Or Not (Graphic.Selected Or StartUp.MyTopForm.ShowAllHandlesMenu.Checked) Then Continue For
            For h = 0 To Math.Min(Graphic.HandlePath.Count, Graphic.PathPoints.Count) - 1
                If Graphic.HandlePath(h).IsVisible(Canvas.CurrentMousePoint) Then
                    Curve = i
                    Handle = h
                    IsChild = False
                    Return True
                End If
            Next
            If Graphic.TypeOfStichLine = "Lettering" Then Continue For
            For c = 0 To Graphic.ChildGraphic.Count - 1
                Dim Child As GraphicOject = Graphic.ChildGraphic(c)
                For h = 0 To Math.Min(Child.HandlePath.Count, Child.PathPoints.Count) - 1
                    If Child.HandlePath(h).IsVisible(Canvas.CurrentMousePoint) Then
                        Curve = i
                        ChildCurve = c
                        Handle = h
                        IsChild = True
                        Return True
                    End If
                Next
            Next
        Next
        Return False
    End Function

    ''' <summary>
    ''' Handles clicks from the Creating context menu by Tag. Every choice, including Continue
    ''' Drawing, ends with a redraw.
    ''' </summary>
    Public Sub CreatingLineOrCurveRightMouseClick(sender As Object, e As System.EventArgs)
        ' Tag is read late bound and compared with the integers set when the menu was built. The
        ' numbers 1 to 8 must match the Tag values in the Creating branch of CanvasControl_MouseUp.
        Select Case sender.Tag
            Case 1
                'Do nothing
            Case 2
                'Go to line mode
                StartUp.MyTopForm.LineButtonMode()
            Case 3
                'Go to curve mode
                StartUp.MyTopForm.CurveButtonMode()
            Case 4
                'Go to column line mode
                StartUp.MyTopForm.LineColumnButtonMode()
            Case 5
                'Go to column curve mode
                StartUp.MyTopForm.CurveColumnButtonMode()
            Case 6
                'Toggle snap variable
                StartUp.MyTopForm.ToggleSnap()
            Case 7
                'Delete last point

                Dim CurrentBiezerPointString As String = ""
                'Go to correct point in points array
                For i = MyCurrentGraphObject.PointTypes.Count - 1 To 0 Step -1
                    ' PointTypes is walked from the end, joining the names newest first and
                    ' stopping at the first pattern that matches. This gives the place of the
                    ' point about to be deleted inside its curve segment. A tail of EndPoint,
                    ' ControlPoint reads "ControlPoint", then "ControlPointEndPoint", and gives 1.
                    ' A tail of EndPoint, ControlPoint, ControlPoint gives 2. A tail ending in
                    ' EndPoint gives 0 at the first step. With an empty list or no match,
                    ' CurrentBiezerPoint0 keeps its earlier value.
                    CurrentBiezerPointString = CurrentBiezerPointString + MyCurrentGraphObject.PointTypes(i)
                    If CurrentBiezerPointString = "EndPointControlPointControlPointEndPoint" Then
                        Me.CurrentBiezerPoint0 = 3
                        Exit For
                    ElseIf CurrentBiezerPointString = "ControlPointControlPointEndPoint" Then
                        Me.CurrentBiezerPoint0 = 2
                        Exit For
                    ElseIf CurrentBiezerPointString = "ControlPointEndPoint" Then
                        Me.CurrentBiezerPoint0 = 1
                        Exit For
                    ElseIf CurrentBiezerPointString = "EndPoint" Then
                        Me.CurrentBiezerPoint0 = 0
                        Exit For
                    End If
                Next
                Try
                    ' One Try covers both removals so an empty path is ignored. PointTypes is only
                    ' trimmed when the PathPoints removal succeeded, and both lists are meant to
                    ' stay the same length.
                    MyCurrentGraphObject.PathPoints.RemoveAt(MyCurrentGraphObject.PathPoints.Count - 1)
                    MyCurrentGraphObject.PointTypes.RemoveAt(MyCurrentGraphObject.PointTypes.Count - 1)
                Catch ex As Exception
                    'do nothing
                End Try

                'Fill to column set 0 after removing last point
                Try
                    ' Refills ColumnPoints0 with the points of the unfinished segment left after
                    ' the delete. Example: deleting an end point (0) after EndPoint, ControlPoint,
                    ' ControlPoint leaves those three, and all three are taken. Deleting the
                    ' second control point (2) leaves two. Deleting the first control point (1)
                    ' leaves only the previous end point. With too few points an index goes
                    ' negative, and the throw comes after Clear, so ColumnPoints0 can be left
                    ' empty or partly filled.
                    Select Case Me.CurrentBiezerPoint0
                        Case 0
                            ColumnPoints0.Clear()
                            ColumnPoints0.Add(MyCurrentGraphObject.PathPoints(MyCurrentGraphObject.PathPoints.Count - 3))
                            ColumnPoints0.Add(MyCurrentGraphObject.PathPoints(MyCurrentGraphObject.PathPoints.Count - 2))
                            ColumnPoints0.Add(MyCurrentGraphObject.PathPoints(MyCurrentGraphObject.PathPoints.Count - 1))
                        Case 1
                            ColumnPoints0.Clear()
                            ColumnPoints0.Add(MyCurrentGraphObject.PathPoints(MyCurrentGraphObject.PathPoints.Count - 1))
                        Case 2
                            ColumnPoints0.Clear()
                            ColumnPoints0.Add(MyCurrentGraphObject.PathPoints(MyCurrentGraphObject.PathPoints.Count - 2))
                            ColumnPoints0.Add(MyCurrentGraphObject.PathPoints(MyCurrentGraphObject.PathPoints.Count - 1))
                    End Select
                Catch ex As Exception
                    'do nothing
                End Try
                'Update instruction message bar
                Select Case Me.CurrentBiezerPoint0
                    ' The status text follows the position found before the delete: 0 or 3 shows
                    ' step 1, and 1 or 2 shows step 2.
                    Case 0, 3
                        StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.Resources.CurveCreateStep1
                    Case 1, 2
                        StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.Resources.CurveCreateStep2
                End Select
            ' Ends the drawing through the top form; the canvas is then redrawn as for every other
            ' item.
            Case 8
                'Stop drawing
                StartUp.MyTopForm.DoneDrawingAddGraphicToList()
        End Select
        'Refresh the Drawing Surface with new graphics
        RedrawJustObjects()
    End Sub

    ''' <summary>
    ''' Column version: each deleted point is removed from both side paths in ChildGraphic(0) and
    ''' (1) as well as from the parent path.
    ''' </summary>
    Public Sub CreatingLineOrCurveColumnRightMouseClick(sender As Object, e As System.EventArgs)
        ' The numbers 1 to 8 must match the Tag values in the CreatingColumn branch of
        ' CanvasControl_MouseUp.
        Select Case sender.Tag
            Case 1
                'Do nothing
            Case 2
                'Go to line mode
                StartUp.MyTopForm.LineButtonMode()
            Case 3
                'Go to curve mode
                StartUp.MyTopForm.CurveButtonMode()
            Case 4
                'Go to column line mode
                StartUp.MyTopForm.LineColumnButtonMode()
            Case 5
                'Go to column curve mode
                StartUp.MyTopForm.CurveColumnButtonMode()
            Case 6
                'Toggle snap variable
                StartUp.MyTopForm.ToggleSnap()
            Case 7
                'Delete last point

                Dim CurrentBiezerPointString As String = ""
                'Go to correct point in points array
                For i = MyCurrentGraphObject.PointTypes.Count - 1 To 0 Step -1
                    CurrentBiezerPointString = CurrentBiezerPointString + MyCurrentGraphObject.PointTypes(i)
                    If CurrentBiezerPointString = "EndPointControlPointControlPointEndPoint" Then
                        Me.CurrentBiezerPoint0 = 3
                        Me.CurrentBiezerPoint1 = 3
                        Exit For
                    ElseIf CurrentBiezerPointString = "ControlPointControlPointEndPoint" Then
                        Me.CurrentBiezerPoint0 = 2
                        Me.CurrentBiezerPoint1 = 2
                        Exit For
                    ElseIf CurrentBiezerPointString = "ControlPointEndPoint" Then
                        Me.CurrentBiezerPoint0 = 1
                        Me.CurrentBiezerPoint1 = 1
                        Exit For
                    ElseIf CurrentBiezerPointString = "EndPoint" Then
                        Me.CurrentBiezerPoint0 = 0
                        Me.CurrentBiezerPoint1 = 0
                        Exit For
                    End If
                Next
                Try
                    ' The children are trimmed at the parent's last index, so these four removals
                    ' must run before the parent's own two below. If the parent removal ran first,
                    ' each child index would move down by one. This relies on both children having
                    ' as many points and types as the parent. Any throw ends the Try, so a failed
                    ' child removal leaves the parent untouched.
                    MyCurrentGraphObject.ChildGraphic(0).PathPoints.RemoveAt(MyCurrentGraphObject.PathPoints.Count - 1)
                    MyCurrentGraphObject.ChildGraphic(0).PointTypes.RemoveAt(MyCurrentGraphObject.PointTypes.Count - 1)
                    MyCurrentGraphObject.ChildGraphic(1).PathPoints.RemoveAt(MyCurrentGraphObject.PathPoints.Count - 1)
                    MyCurrentGraphObject.ChildGraphic(1).PointTypes.RemoveAt(MyCurrentGraphObject.PointTypes.Count - 1)

                    MyCurrentGraphObject.PathPoints.RemoveAt(MyCurrentGraphObject.PathPoints.Count - 1)
                    MyCurrentGraphObject.PointTypes.RemoveAt(MyCurrentGraphObject.PointTypes.Count - 1)
                Catch ex As Exception
                    'Just do notihng if deleting when no line exists
                End Try

                'Fill to column set 0 after removing last point
                Try
                    ' Child points are indexed by the parent's count after the parent lost its
                    ' point, which is the count the children should now have.
                    Select Case Me.CurrentBiezerPoint0
                        Case 0
                            ColumnPoints0.Clear()
                            ColumnPoints0.Add(MyCurrentGraphObject.ChildGraphic(0).PathPoints(MyCurrentGraphObject.PathPoints.Count - 3))
                            ColumnPoints0.Add(MyCurrentGraphObject.ChildGraphic(0).PathPoints(MyCurrentGraphObject.PathPoints.Count - 2))
                            ColumnPoints0.Add(MyCurrentGraphObject.ChildGraphic(0).PathPoints(MyCurrentGraphObject.PathPoints.Count - 1))
                        Case 1
                            ColumnPoints0.Clear()
                            ColumnPoints0.Add(MyCurrentGraphObject.ChildGraphic(0).PathPoints(MyCurrentGraphObject.PathPoints.Count - 1))
                        Case 2
                            ColumnPoints0.Clear()
                            ColumnPoints0.Add(MyCurrentGraphObject.ChildGraphic(0).PathPoints(MyCurrentGraphObject.PathPoints.Count - 2))
                            ColumnPoints0.Add(MyCurrentGraphObject.ChildGraphic(0).PathPoints(MyCurrentGraphObject.PathPoints.Count - 1))
                    End Select
                Catch ex As Exception
                    'Just do notihng if deleting when no line exists
                End Try
                'Fill to column set 1 after removing last point
                Try
                    ' CurrentBiezerPoint1 was set equal to CurrentBiezerPoint0 above, so both
                    ' sides take the same slice.
                    Select Case Me.CurrentBiezerPoint1
                        Case 0
                            ColumnPoints1.Clear()
                            ColumnPoints1.Add(MyCurrentGraphObject.ChildGraphic(1).PathPoints(MyCurrentGraphObject.PathPoints.Count - 3))
                            ColumnPoints1.Add(MyCurrentGraphObject.ChildGraphic(1).PathPoints(MyCurrentGraphObject.PathPoints.Count - 2))
                            ColumnPoints1.Add(MyCurrentGraphObject.ChildGraphic(1).PathPoints(MyCurrentGraphObject.PathPoints.Count - 1))
                        Case 1
                            ColumnPoints1.Clear()
                            ColumnPoints1.Add(MyCurrentGraphObject.ChildGraphic(1).PathPoints(MyCurrentGraphObject.PathPoints.Count - 1))
                        Case 2
                            ColumnPoints1.Clear()
                            ColumnPoints1.Add(MyCurrentGraphObject.ChildGraphic(1).PathPoints(MyCurrentGraphObject.PathPoints.Count - 2))
                            ColumnPoints1.Add(MyCurrentGraphObject.ChildGraphic(1).PathPoints(MyCurrentGraphObject.PathPoints.Count - 1))
                    End Select
                Catch ex As Exception
                    'Just do notihng if deleting when no line exists
                End Try
                'Update instruction message bar

                ' This handler does not change CurrentColumnPoint, so the side is the one it held
                ' before the delete.
                UpdateColumnStatusText()
            Case 8
                'Stop drawing
                StartUp.MyTopForm.DoneDrawingAddGraphicToList()
        End Select
        'Refresh the Drawing Surface with new graphics
        RedrawJustObjects()
    End Sub


#End Region


End Class
