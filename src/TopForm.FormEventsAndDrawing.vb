' Pastes copied graphics and copied stitches into the current document's canvas, and handles the
' main form's menus for view, window layout, zoom, deletion, the stitch simulator and switching
' the canvas between drawing and editing modes. Nearly every routine works on
' MyNewCurrentDocument.MyCanvasControl, whose MyGraphicObjects list, CurrentMode string and object
' in progress are the state shared between them. Mode switches follow one order: commit any
' drawing in progress, call DeselectToolBoxes, check the routine's own menu item, then set
' CurrentMode and the status text and repaint. Edits to the object list generally end with
' UpdateUndoBuffer. Most bodies catch and ignore exceptions, so an error ends the routine with no
' message.
Imports System.Drawing.Drawing2D
Imports System.Xml.Serialization
Imports System.Runtime.InteropServices

Partial Public Class TopForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds the result of CopyBySerialization for each object in MyCutCopyPasteGraphic to the
    ''' canvas, moves it by the paste offset and leaves it selected. The pasted objects get fresh
    ''' group GUIDs. Objects that shared a group still share one, but it is not the group of the
    ''' source objects. The two lists built first are parallel, so a pasted object's old group at
    ''' index i maps to the new GUID at index i.
    ''' </summary>
    Sub Paste(ByVal PasteOffsetX As Single, ByVal PasteOffsetY As Single)
        Try
            ' Example: source objects in groups A, A, B give mygroupsoldid = [A, B] and
            ' mygroupsnewid = [A', B'], so both pasted A objects end up in A' together.
            Dim mygroupsoldid As New List(Of System.Guid)
            Dim mygroupsnewid As New List(Of System.Guid)

            For Each myobject In MyCutCopyPasteGraphic
                ' In VB, comparing a Guid with Nothing compares it with Guid.Empty, so ungrouped
                ' objects get no entry.
                If myobject.GroupGUID <> Nothing Then
                    Dim IsNewGroup As Boolean = True
                    For Each myoldguid In mygroupsoldid
                        If myoldguid = myobject.GroupGUID Then
                            IsNewGroup = False
                            Exit For
                        End If
                    Next
                    If IsNewGroup = True Then
                        mygroupsoldid.Add(myobject.GroupGUID)
                        mygroupsnewid.Add(System.Guid.NewGuid)
                    End If
                End If
            Next

            If MyCutCopyPasteGraphic.Count > 0 Then
                For Each myobject In MyCutCopyPasteGraphic
                    Try
                        ' From here on the loop works on MyGraphicObjects.Last, which is the
                        ' object just added for myobject.
                        MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Add(MyNewCurrentDocument.MyCanvasControl.CopyBySerialization(myobject))
                        ' InitializeComponents runs on the object, its children and its
                        ' grandchildren; nothing below the grandchildren is initialized here.
                        MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.InitializeComponents()
                        For Each Child In MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.ChildGraphic
                            Child.InitializeComponents()
                            For Each GrandChild In Child.ChildGraphic
                                GrandChild.InitializeComponents()
                            Next
                        Next
                    Catch ex As System.Exception
                        ' A failure while adding or initializing one object ends the whole paste.
                        ' Objects already pasted in this loop stay in the list, and later ones are
                        ' not pasted.
                        Exit Sub
                    End Try
                    ' Each point list is turned into a cloned array before Misc.TranslatePoints
                    ' applies the offset, and the result replaces the object's list.
                    MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.PathPoints = Misc.TranslatePoints(MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.PathPoints.ToArray.Clone, PasteOffsetX, PasteOffsetY)
                    MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.JumpAnchorPoints = Misc.TranslatePoints(MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.JumpAnchorPoints.ToArray.Clone, PasteOffsetX, PasteOffsetY)
                    For Each Child In MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.ChildGraphic
                        ' The children's point lists are moved only when they hold points, and
                        ' jump anchors are moved only when the list exists.
                        If Child.PathPoints.Count > 0 Then
                            Child.PathPoints = Misc.TranslatePoints(Child.PathPoints.ToArray.Clone, PasteOffsetX, PasteOffsetY)
                        End If
                        If Not IsNothing(Child.JumpAnchorPoints) Then
                            If Child.JumpAnchorPoints.Count > 0 Then
                                Child.JumpAnchorPoints = Misc.TranslatePoints(Child.JumpAnchorPoints.ToArray.Clone, PasteOffsetX, PasteOffsetY)
                            End If
                        End If
                        ' For objects whose TypeOfStichLine is "Lettering", the grandchildren keep
                        ' their original coordinates, and only the object and its children are
                        ' moved.
                        If myobject.TypeOfStichLine <> "Lettering" Then
                            For Each GrandChild In Child.ChildGraphic
                                If GrandChild.PathPoints.Count > 0 Then
                                    GrandChild.PathPoints = Misc.TranslatePoints(GrandChild.PathPoints.ToArray.Clone, PasteOffsetX, PasteOffsetY)
                                End If
                            Next
                        End If
                    Next
                    ' The pasted object is left selected, so selection-based tools such as delete
                    ' or move act on the pasted set next.
                    MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.Selected = True
                    If MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.GroupGUID <> Nothing Then
                        ' Looks up the object's old group in the parallel list and gives it the
                        ' matching new GUID. A GUID not in the list is left as it is.
                        For MyIndex1 = 0 To mygroupsoldid.Count - 1
                            If mygroupsoldid.Item(MyIndex1) = MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.GroupGUID Then
                                MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.GroupGUID = mygroupsnewid.Item(MyIndex1)
                            End If
                        Next
                    End If
                Next
            End If

        Catch ex As System.Exception
            ' Any other error ends the paste silently, and objects already added stay.
            Exit Try
        End Try
    End Sub

    ''' <summary>
    ''' Builds one new path from CopiedStitches, moves it by the paste offset, styles it as a single
    ''' as-drawn line in color 1 with stitch length 30, selects it and records an undo step.
    ''' </summary>
    Sub PasteStitches(ByVal PasteOffsetX As Single, ByVal PasteOffsetY As Single)
        Try
            Dim myTempPoints() As PointF
            Dim MyAddedGraphic As New GraphicOject
            MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Add(MyAddedGraphic)
            MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.InitializeComponents()
            ' The path points are what CopyBySerialization returns for CopiedStitches.
            MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.PathPoints = MyNewCurrentDocument.MyCanvasControl.CopyBySerialization(CopiedStitches)

            ' Adds one "EndPoint" type and one NodeSnapsClass per path point, so PointTypes,
            ' NodeSnaps and PathPoints have the same length.
            For myindex = 0 To MyAddedGraphic.PathPoints.Count - 1
                MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.PointTypes.Add("EndPoint")
                MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.NodeSnaps.Add(New NodeSnapsClass)
            Next

            Dim myMatrix As New Drawing2D.Matrix
            ' Translates a copy of the points with a Matrix. TransformPoints rewrites the array in
            ' place, so an offset of (10, -5) moves (100, 50) to (110, 45), and the moved array is
            ' then stored back as a list.
            myTempPoints = MyNewCurrentDocument.MyCanvasControl.CopyBySerialization(MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.PathPoints.ToArray)
            myMatrix.Translate(PasteOffsetX, PasteOffsetY)
            myMatrix.TransformPoints(myTempPoints)
            MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.PathPoints = MyNewCurrentDocument.MyCanvasControl.CopyBySerialization(myTempPoints.ToList)

            MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.Selected = True
            MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.ColorNumber = 1
            MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.Color = Misc.getColorFromIndex(1)
            MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.TypeOfStichLine = "AsDrawnSingle"
            MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.StichLength = 30
            MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
        Catch ex As System.Exception
            Exit Try
        End Try
    End Sub

    ''' <summary>
    ''' The toolbar's visibility follows the menu item's Checked state as it is after the click.
    ''' </summary>
    Private Sub ToolBarToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolBarToolStripMenuItem.Click
        ToolStrip.Visible = ToolBarToolStripMenuItem.Checked
    End Sub

    Private Sub StatusBarToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StatusBarToolStripMenuItem.Click
        StatusStrip.Visible = StatusBarToolStripMenuItem.Checked
    End Sub

    Private Sub CascadeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CascadeToolStripMenuItem.Click
        Me.LayoutMdi(MdiLayout.Cascade)
    End Sub

    Private Sub TileVerticalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TileVerticalToolStripMenuItem.Click
        Me.LayoutMdi(MdiLayout.TileVertical)
    End Sub

    Private Sub TileHorizontalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TileHorizontalToolStripMenuItem.Click
        Me.LayoutMdi(MdiLayout.TileHorizontal)
    End Sub

    Private Sub ArrangeIconsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ArrangeIconsToolStripMenuItem.Click
        Me.LayoutMdi(MdiLayout.ArrangeIcons)
    End Sub

    Private Sub CloseAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseAllToolStripMenuItem.Click
        ' Close all child forms of the parent.
        For Each ChildForm As Form In Me.MdiChildren
            ChildForm.Close()
        Next
    End Sub

    Private Sub TopForm_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Closing the main form ends the whole program through EndProgram.
        Call EndProgram()
    End Sub

    Private Sub TopForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The welcome screen is modal, so loading waits until it closes. MyTopForm must be set
        ' before Main runs, because the routines here reach the form through MyTopForm.
        MyWelcomeScreen = New WelcomeScreen
        MyWelcomeScreen.ShowDialog()
        MyTopForm = Me
        MyTopForm.WindowState = FormWindowState.Maximized
        Main()
    End Sub

    Private Sub TopForm_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        ' Invalidating each child once resizing ends makes every document redraw at its new size.
        For Each ChildForm As Form In Me.MdiChildren
            ChildForm.Invalidate()
        Next
    End Sub

    Private Sub DeleteButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteButtonMenu.Click
        DeleteGraphObjects()
    End Sub

    ''' <summary>
    ''' Removes every selected object from the canvas and records an undo step. It also clears the
    ''' multi-step index and group used by the multi-step tools, so none of them continues on
    ''' objects that are gone.
    ''' </summary>
    Sub DeleteGraphObjects()
        Try

            MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = System.Guid.Empty

            ' Walks backward so RemoveAt never shifts an index still to be checked. For example,
            ' with objects 1 and 2 of four selected, 2 is removed first and 1 is still at index 1.
            For MyIndex = MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Count - 1 To 0 Step -1
                If MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Item(MyIndex).Selected = True Then
                    MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.RemoveAt(MyIndex)
                End If
            Next

            MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()

        Catch ex As System.Exception
        End Try
    End Sub

    ''' <summary>
    ''' KeyPreview is on, so keys reach the form first. When the focus is neither on the canvas,
    ''' which handles its keys itself, nor in a text box, the canvas takes the focus and the key
    ''' goes to its shortcuts.
    ''' </summary>
    Private Sub TopForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' With no open document there is no canvas to forward to. When the canvas already has
            ' focus, it receives the key itself.
            If IsNothing(MyNewCurrentDocument) OrElse MyNewCurrentDocument.MyCanvasControl.Focused Then Exit Sub
            Dim FocusedControl As Control = Me
            If Not IsNothing(ActiveMdiChild) AndAlso ActiveMdiChild.ContainsFocus Then FocusedControl = ActiveMdiChild
            ' Follows the ActiveControl chain down through nested containers to the innermost
            ' focused control, starting from the active MDI child when it holds the focus.
            Do While TypeOf FocusedControl Is ContainerControl AndAlso Not IsNothing(CType(FocusedControl, ContainerControl).ActiveControl)
                FocusedControl = CType(FocusedControl, ContainerControl).ActiveControl
            Loop
            ' Text boxes and combo boxes keep their keys, so typing in them is not taken as a
            ' canvas shortcut.
            If TypeOf FocusedControl Is TextBoxBase Or TypeOf FocusedControl Is ComboBox Then Exit Sub
            MyNewCurrentDocument.MyCanvasControl.Focus()
            MyNewCurrentDocument.MyCanvasControl.Me_KeyDown(MyNewCurrentDocument.MyCanvasControl, e)
            ' Marking the key handled stops the form from passing it on to the focused control as
            ' well.
            e.Handled = True
        Catch ex As System.Exception
        End Try
    End Sub

    Private Sub TopForm_MouseWheel(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        UpdateMouseWheel(e.Delta)
    End Sub

    ''' <summary>
    ''' A negative wheel delta zooms out by 0.9 and any other delta, zero included, zooms in by 1.1.
    ''' The zoom box shows CurrentZoomValue times 244, rounded. For example, 1.0 becomes 1.1 and
    ''' shows "268" (268.4). The factors are not inverses: one step in and one step out leaves 0.99.
    ''' </summary>
    Sub UpdateMouseWheel(ByVal MyDelta As Integer)
        Try
            If MyDelta < 0 Then
                MyNewCurrentDocument.MyCanvasControl.CurrentZoomValue *= 0.9
                ZoomTextBox.Text = Format(MyNewCurrentDocument.MyCanvasControl.CurrentZoomValue * 244, "0")
            Else
                MyNewCurrentDocument.MyCanvasControl.CurrentZoomValue *= 1.1
                ZoomTextBox.Text = Format(MyNewCurrentDocument.MyCanvasControl.CurrentZoomValue * 244, "0")
            End If
            UpdateZoom()
        Catch ex As System.Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same zoom-out step as a negative wheel delta, and the same box update and redraw.
    ''' </summary>
    Sub ZoomOut()
        Try
            MyNewCurrentDocument.MyCanvasControl.CurrentZoomValue *= 0.9
            ZoomTextBox.Text = Format(MyNewCurrentDocument.MyCanvasControl.CurrentZoomValue * 244, "0")
            UpdateZoom()
        Catch ex As System.Exception
        End Try
    End Sub

    Sub UpdateZoom()
        Try
            ' Redraws the canvas at the new zoom by calling UpdateGraphicsNow.
            MyNewCurrentDocument.MyCanvasControl.UpdateGraphicsNow()
        Catch ex As System.Exception
        End Try
    End Sub

    Sub ZoomIn()
        Try
            MyNewCurrentDocument.MyCanvasControl.CurrentZoomValue *= 1.1
            ZoomTextBox.Text = Format(MyNewCurrentDocument.MyCanvasControl.CurrentZoomValue * 244, "0")
            UpdateZoom()
        Catch ex As System.Exception
        End Try
    End Sub

    Private Sub ZoomOutButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomOutMenu.Click
        ZoomOut()
    End Sub

    Private Sub StitchSimulatorButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StitchSimulatorButton.Click
        Try
            ' The simulator button toggles the stitch playback: it stops the movie while it plays
            ' and starts it otherwise.
            If MyNewCurrentDocument.MyCanvasControl.PlayingMovieNow Then
                MyNewCurrentDocument.MyCanvasControl.StopMovie()
            Else
                MyNewCurrentDocument.MyCanvasControl.StartMovie()
            End If
        Catch ex As System.Exception
        End Try
    End Sub

    Private Sub ZoomInButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomInMenu.Click
        ZoomIn()
    End Sub

    Private Sub LineButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LineMenu.Click
        LineButtonMode()
    End Sub

    ''' <summary>
    ''' Enters line drawing. When the canvas is not already in "Creating", a column in progress is
    ''' committed first, the selection is cleared and a new object is started. When it is already in
    ''' "Creating", the object in progress is kept, so switching from curve to line continues the
    ''' same path.
    ''' </summary>
    Sub LineButtonMode()
        Try
            If MyNewCurrentDocument.MyCanvasControl.CurrentMode <> "Creating" Then
                If MyNewCurrentDocument.MyCanvasControl.CurrentMode = "CreatingColumn" Then
                    MyTopForm.DoneDrawingAddGraphicToList()
                End If
                MyTopForm.UnselectAll()
                MyNewCurrentDocument.MyCanvasControl.CreateNewGraphObject()
            End If
            ' DeselectToolBoxes also stops the stitch simulator, so drawing never begins while
            ' playback runs.
            DeselectToolBoxes()
            LineMenu.Checked = True
            MyTopForm.InstructionStatusBar.Text = My.Resources.LineCreateStep1
            MyNewCurrentDocument.MyCanvasControl.CurrentMode = "Creating"
            MyNewCurrentDocument.MyCanvasControl.PaintMe()
        Catch ex As System.Exception
        End Try
    End Sub

    Private Sub CurveButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CurveMenu.Click
        CurveButtonMode()
    End Sub

    ''' <summary>
    ''' Enters curve drawing. It shares the "Creating" mode with lines, so an object in progress is
    ''' kept, and the Bezier counter and ColumnPoints0 are reset only when a new object is started.
    ''' </summary>
    Sub CurveButtonMode()
        Try
            If MyNewCurrentDocument.MyCanvasControl.CurrentMode <> "Creating" Then
                If MyNewCurrentDocument.MyCanvasControl.CurrentMode = "CreatingColumn" Then
                    MyTopForm.DoneDrawingAddGraphicToList()
                End If
                MyTopForm.UnselectAll()
                MyNewCurrentDocument.MyCanvasControl.ColumnPoints0.Clear()
                MyNewCurrentDocument.MyCanvasControl.CurrentBiezerPoint0 = 0
                MyNewCurrentDocument.MyCanvasControl.CreateNewGraphObject()
            End If
            ' The status text follows the Bezier step: 0 or 3 means the next click begins a
            ' segment (step 1), and 1 or 2 means a control point is still expected (step 2). Any
            ' other value leaves the text unchanged.
            Select Case MyNewCurrentDocument.MyCanvasControl.CurrentBiezerPoint0
                Case 0, 3
                    MyTopForm.InstructionStatusBar.Text = My.Resources.CurveCreateStep1
                Case 1, 2
                    MyTopForm.InstructionStatusBar.Text = My.Resources.CurveCreateStep2
            End Select
            DeselectToolBoxes()
            CurveMenu.Checked = True
            MyNewCurrentDocument.MyCanvasControl.PaintMe()
            MyNewCurrentDocument.MyCanvasControl.CurrentMode = "Creating"
        Catch ex As System.Exception
        End Try
    End Sub

    Private Sub LineColumnButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LineColumnMenu.Click
        LineColumnButtonMode()
    End Sub

    Sub LineColumnButtonMode()
        Try
            ' As LineButtonMode: a column in progress is kept, a line or curve in progress is
            ' committed first and a new column is started.
            If MyNewCurrentDocument.MyCanvasControl.CurrentMode <> "CreatingColumn" Then
                If MyNewCurrentDocument.MyCanvasControl.CurrentMode = "Creating" Then
                    MyTopForm.DoneDrawingAddGraphicToList()
                End If
                MyTopForm.UnselectAll()
                MyNewCurrentDocument.MyCanvasControl.CreateNewColumnObject()
            End If
            DeselectToolBoxes()
            LineColumnMenu.Checked = True
            ' The column status text is refreshed before the mode is set.
            MyNewCurrentDocument.MyCanvasControl.UpdateColumnStatusText()
            MyNewCurrentDocument.MyCanvasControl.CurrentMode = "CreatingColumn"
            MyNewCurrentDocument.MyCanvasControl.PaintMe()
        Catch ex As System.Exception
        End Try
    End Sub

    Private Sub CurveColumnButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CurveColumnMenu.Click
        CurveColumnButtonMode()
    End Sub

    ''' <summary>
    ''' Same as LineColumnButtonMode except for the checked item. Both share "CreatingColumn", so
    ''' switching between them keeps the column in progress.
    ''' </summary>
    Sub CurveColumnButtonMode()
        Try
            If MyNewCurrentDocument.MyCanvasControl.CurrentMode <> "CreatingColumn" Then
                If MyNewCurrentDocument.MyCanvasControl.CurrentMode = "Creating" Then
                    MyTopForm.DoneDrawingAddGraphicToList()
                End If
                MyTopForm.UnselectAll()
                MyNewCurrentDocument.MyCanvasControl.CreateNewColumnObject()
            End If
            DeselectToolBoxes()
            CurveColumnMenu.Checked = True
            MyNewCurrentDocument.MyCanvasControl.UpdateColumnStatusText()
            MyNewCurrentDocument.MyCanvasControl.CurrentMode = "CreatingColumn"
            MyNewCurrentDocument.MyCanvasControl.PaintMe()
        Catch ex As System.Exception
        End Try
    End Sub

    ''' <summary>
    ''' Every tool entry point calls this and then checks its own item, so one tool shows checked at
    ''' a time. A new tool item has to be unchecked here too. This also clears
    ''' IsOverHighlightedActive and stops the current document's stitch simulator.
    ''' </summary>
    Sub DeselectToolBoxes()
        IsOverHighlightedActive = False
        LineMenu.Checked = False
        CurveMenu.Checked = False
        SelectMenu.Checked = False
        ModifyPointsMenu.Checked = False
        CloseUncloseMenu.Checked = False
        MoveGraphicMenu.Checked = False
        AlignPointXMenu.Checked = False
        AlignPointYMenu.Checked = False
        MirrorPointInXMenu.Checked = False
        MirrorPointInYMenu.Checked = False
        ReversePointOrderMenu.Checked = False
        AlignCurvesXMenu.Checked = False
        AlignCurvesYMenu.Checked = False
        AlignCurvesXYMenu.Checked = False
        AlignCurveToGridMenu.Checked = False
        MirrorCurveInXMenu.Checked = False
        MirrorCurveInYMenu.Checked = False
        Rotate90Menu.Checked = False
        Rotate180Menu.Checked = False
        Rotate270Menu.Checked = False
        RotateClickHereWhenDoneButton.Checked = False
        TextMenu.Checked = False
        ImageMenu.Checked = False
        PanMenu.Checked = False
        AlignPointXYMenu.Checked = False
        MakePointsHorizontalMenu.Checked = False
        MakePointsVerticalMenu.Checked = False
        SpaceCurveEquallyVerticalMenu.Checked = False
        SpaceCurveEquallyHorizontalMenu.Checked = False
        SpaceCurveEquallyBothMenu.Checked = False
        AddUnderlayMenu.Checked = False
        RemoveUnderlayMenu.Checked = False
        AddHoleToolStripMenu.Checked = False
        RemoveHoleToolStripMenu.Checked = False
        UnselectMenu.Checked = False
        AboutCenterClickHereWhenDoneMenu.Checked = False
        AddGraphicMenu.Checked = False
        RemoveGraphicMenu.Checked = False
        AddEnpointToCurveMenu.Checked = False
        MirrorCurveAboutTwoPointsMenu.Checked = False
        LineColumnMenu.Checked = False
        CurveColumnMenu.Checked = False
        AddLineAfterMenu.Checked = False
        AddCurveAfterMenu.Checked = False
        FreeRotateMenu.Checked = False
        SpaceCurvesEquallyMenu.Checked = False
        RotateAtThisAngleMenu.Checked = False
        SpaceSelectedPointsVerticalMenu.Checked = False
        SpaceSelectedPointsMenu.Checked = False
        SpaceSelectPointsHorizontalMenu.Checked = False
        SpaceSelectedPointsBothMenu.Checked = False
        ScaleThisAmountMenu.Checked = False
        AboutCenterClickHereWhenDoneMenu.Checked = False
        ScaleUsingTwoPointsMenu.Checked = False
        AddLineBeforeMenu.Checked = False
        AddCurveBeforeMenu.Checked = False
        DeleteLineOrCurveBeforeMenu.Checked = False
        AddEnpointToCurveMenu.Checked = False
        PickAPercentagePointOnCurveMenuItem.Checked = False
        PickAPointOnCurveMenu.Checked = False
        SplitCurvesMenu.Checked = False
        JoinCurvesMenu.Checked = False
        AboutOriginClickHereWhenReadyMenu.Checked = False
        PasteAtMouseClickMenuItem.Checked = False
        PasteStitchesToNewPathAtMouseClickMenu.Checked = False
        SwapInsideOutsideSatinLineMenu.Checked = False
        AlignPointToGridMenu.Checked = False
        OffsetCurveMenu.Checked = False
        ' Guarded because tools can be deselected when no document is open, and there is then no
        ' simulator to stop.
        If Not IsNothing(MyNewCurrentDocument) Then MyNewCurrentDocument.MyCanvasControl.StopMovie()
    End Sub

    Private Sub SelectButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectMenu.Click
        Try
            SelectingItems()
        Catch ex As System.Exception
        End Try
    End Sub

    ''' <summary>
    ''' Has no Try of its own, so a missing document raises to the caller. SelectButton_Click
    ''' catches it.
    ''' </summary>
    Sub SelectingItems()
        DeselectToolBoxes()
        SelectMenu.Checked = True
        MyNewCurrentDocument.MyCanvasControl.CurrentMode = "Selecting"
        MyTopForm.InstructionStatusBar.Text = My.Resources.SelectStep1
    End Sub

    Private Sub UnselectButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UnselectMenu.Click
        Try
            UnSelectingItems()
        Catch ex As System.Exception
        End Try
    End Sub

    Sub UnSelectingItems()
        DeselectToolBoxes()
        UnselectMenu.Checked = True
        MyNewCurrentDocument.MyCanvasControl.CurrentMode = "Unselecting"
        MyTopForm.InstructionStatusBar.Text = My.Resources.UnselectStep1
    End Sub

    ''' <summary>
    ''' Commits the object being drawn to the canvas list and records an undo step, then always
    ''' returns to the Selecting tool, even when nothing was in progress.
    ''' </summary>
    Sub DoneDrawingAddGraphicToList()
        Try
            ' Only these three modes have an object in progress. In any other mode, nothing is
            ' added.
            If MyNewCurrentDocument.MyCanvasControl.CurrentMode = "Creating" Or MyNewCurrentDocument.MyCanvasControl.CurrentMode = "Image" Or MyNewCurrentDocument.MyCanvasControl.CurrentMode = "CreatingColumn" Then
                ' A curve in progress can end with at most two trailing control points and no end
                ' point after them. Both checks drop them, removing from PointTypes, PathPoints and
                ' NodeSnaps together, and from a column's rails, so all stay the same length.
                If MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.PointTypes.Last = "ControlPoint" Then
                    MyNewCurrentDocument.MyCanvasControl.RemoveLastCreatedPoint()
                End If
                If MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.PointTypes.Last = "ControlPoint" Then
                    MyNewCurrentDocument.MyCanvasControl.RemoveLastCreatedPoint()
                End If
                MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Add(MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject)
                ' The new object's ID is its 1-based position at the moment it is added; for
                ' example, the fourth object gets ID 4.
                MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.ID = MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Count
                MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
                ' Clearing the current object and both Bezier counters makes the next drawing tool
                ' start a fresh object.
                MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject = Nothing
                MyNewCurrentDocument.MyCanvasControl.CurrentBiezerPoint0 = 0
                MyNewCurrentDocument.MyCanvasControl.CurrentBiezerPoint1 = 0
            End If
            SelectingItems()
            MyNewCurrentDocument.MyCanvasControl.PaintMe()
        Catch ex As System.Exception
        End Try
    End Sub

    Private Sub CloseUncloseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseUncloseMenu.Click
        Try
            ' Flips the Closed state of each selected object independently, so a mixed selection
            ' swaps each object's state.
            For MyIndex As Integer = 0 To MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Count - 1
                If MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Item(MyIndex).Selected = True Then
                    If MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Item(MyIndex).Closed = True Then
                        MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Item(MyIndex).Closed = False
                    Else
                        MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Item(MyIndex).Closed = True
                    End If
                End If
            Next
            ' Records an undo step even when no object was selected.
            MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
        Catch ex As System.Exception
        End Try
    End Sub

    Private Sub AddLineBefore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddLineBeforeMenu.Click
        AddLineBefore()
    End Sub

    ''' <summary>
    ''' Enters the insert-line-before tool. The highlight flag is set after DeselectToolBoxes,
    ''' because that call clears it. The multi-step state is reset so the tool begins at its first
    ''' step.
    ''' </summary>
    Sub AddLineBefore()
        Try
            DeselectToolBoxes()
            AddLineBeforeMenu.Checked = True
            IsOverHighlightedActive = True
            MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = System.Guid.Empty
            MyNewCurrentDocument.MyCanvasControl.CurrentMode = "InsertLineBefore"
            MyTopForm.InstructionStatusBar.Text = My.Resources.InsertLineBeforeStep1
            MyNewCurrentDocument.MyCanvasControl.PaintMe()
        Catch ex As System.Exception
        End Try
    End Sub

    Private Sub AddLineAfter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddLineAfterMenu.Click
        AddLineAfter()
    End Sub

    Sub AddLineAfter()
        StartObjectTool(AddLineAfterMenu, "InsertLineAfter", My.Resources.InsertLineAfterStep1)
    End Sub

    Private Sub AddCurveBefore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddCurveBeforeMenu.Click
        AddCurveBefore()
    End Sub


End Class
