' Partial UserControl for a drawing canvas, holding the list of graphic objects, the object being
' built, drawing pens, grid paths, mouse positions and multi-step edit state as public fields that
' other code reads and writes. Key presses arrive through KeyDown, with arrow keys let in by a
' PreviewKeyDown handler, and are turned into commands on MyTopForm or into nudges; Shift,
' Control, Insert and End are tracked as flags that KeyUp clears. After a change, UpdateUndoBuffer
' records a snapshot of MyGraphicObjects, and UndoOperation and RedoOperation move UndoRedoIndex
' through that history, replacing the live list. Each of those steps then flags paths and stitches
' for rebuilding and asks for a redraw, and CreateNewGraphObject starts a fresh object in
' MyCurrentGraphObject.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class CanvasControl
    Inherits System.Windows.Forms.UserControl
    ''' <summary>
    ''' Environment.TickCount gives milliseconds since the system started as a signed Integer, so it
    ''' wraps to negative after about 24.9 days and differences between two readings are safer than
    ''' the raw values.
    ''' </summary>
    Public Shared Function GetTickCount() As Integer
        Return Environment.TickCount
    End Function

    ''' <summary>
    ''' UndoOperation and RedoOperation assign a new list to this field, so any reference to the old
    ''' list or its objects kept elsewhere stops matching the canvas after an undo or redo.
    ''' </summary>
    Public MyGraphicObjects As New List(Of GraphicOject)
    ''' <summary>
    ''' History of snapshots, capped at 100 entries by UpdateUndoBuffer, where UndoRedoIndex marks
    ''' the entry that matches the current objects.
    ''' </summary>
    Public MyUndoBuffer As New List(Of UndoBuffer)

    Public MyCurrentGraphObject As GraphicOject
    Public CurrentZoomValue As Single = 0.40983605
    Public CurrentBiezerPoint0 As Integer = 0
    Public CurrentBiezerPoint1 As Integer = 0
    Public CurrentColumnPoint As Integer = 0

    ''' <summary>
    ''' The shown code compares this with "Creating" and "CreatingColumn", so a different spelling
    ''' takes neither branch.
    ''' </summary>
    Public CurrentMode As String
    Public JumpPen As New Pen(Brushes.Black, 1)
    Public HandlePen As New Pen(Brushes.Black, 1)
    Public PathPen As New Pen(Brushes.Black, 1)
    Public MyPathPen As New Pen(Brushes.Black, 1)
    Public PathSelectionPen As New Pen(Brushes.Black, 5)
    Public OutlinePen As New Pen(Brushes.Yellow, 1)
    Public StichLinePen As New Pen(Brushes.Black, 1)
    Public EdittingJumpPen As New Pen(Brushes.Aqua, 1)
    Public CreationPen As New Pen(Brushes.Red, 1)
    Public IsOverHandlePen As New Pen(Brushes.Red, 1)
    Public IsOverGraphicPen As New Pen(Brushes.Red, 1)
    Public GridHoopLine As New System.Drawing.Drawing2D.GraphicsPath
    Public GridMinorLine As New System.Drawing.Drawing2D.GraphicsPath
    Public GridMajorLine As New System.Drawing.Drawing2D.GraphicsPath
    Public GridCenterLine As New System.Drawing.Drawing2D.GraphicsPath

    Public CurrentMousePoint As New PointF
    Public LastMousePoint As New PointF
    Public LastClickMousePoint As New PointF
    Public CurrentTransformedMousePoint As New PointF
    Public CurrentSnapToGridTransformedMousePoint As New PointF
    Public LastTransformedMousePoint As New PointF

    Public MultiStepHandle0 As Integer
    Public MultiStepHandle1 As Integer
    Public MultiStepHandle2 As Integer
    Public MultiStepHandle3 As Integer
    Public MultiStepParentCurve0 As Integer
    Public MultiStepParentCurve1 As Integer
    Public MultiStepParentCurve2 As Integer
    Public MultiStepParentCurve3 As Integer
    Public MultiStepChildCurve0 As Integer
    Public MultiStepChildCurve1 As Integer
    Public MultiStepChildCurve2 As Integer
    Public MultiStepChildCurve3 As Integer
    Public MultiStepIsChild0 As Boolean
    Public MultiStepIsChild1 As Boolean
    Public MultiStepIsChild2 As Boolean
    Public MultiStepIsChild3 As Boolean
    Public MultiStepIndex As Integer
    Public MoveActivated As Boolean
    Public PanActivated As Boolean
    Public RotationPoint As PointF
    Public JustAddedCurveLine As Boolean
    Public EditingSectionOrders As Boolean
    Public EditingJumpStitches As Boolean
    Public CanvasStartX As Single = 0
    Public CanvasStartY As Single = 0
    ''' <summary>
    ''' Index into MyUndoBuffer of the state now on screen; it is Count - 1 after each
    ''' UpdateUndoBuffer and moves by one on each undo or redo.
    ''' </summary>
    Public UndoRedoIndex As Integer
    ''' <summary>
    ''' Set to True after each recorded change, undo and redo so the thumbnail grid is refreshed on
    ''' the next draw.
    ''' </summary>
    Public UpdateThumbnailGrid As Boolean = True
    Public MultiStepGroupGUID As Guid
    Public PointSelected As Boolean = False
    Public CurrentOverTypeHandle As Integer = 0


    Public DXOut As Single
    Public DXIn As Single
    Public DYOut As Single
    Public DYIn As Single
    Public CurrentEditingGraphic As Integer
    Public MultiPointIndexes As New List(Of MultiPointsClass)
    Public RightMousePanJustOccured As Boolean
    Public FromGraphicId As Integer
    Public ToGraphicID As Integer
    Public PlayingMovieNow As Boolean
    Public MovieState As String
    Public ColumnPoints0 As New List(Of PointF)
    Public ColumnPoints1 As New List(Of PointF)
    Public IsAboutCenter As Boolean
    Public LastHandlePoint As New PointF
    Public InsideOffsetX As Single
    Public InsideOffsetY As Single
    Public OutsideOffsetX As Single
    Public OutsideOffsetY As Single
    ''' <summary>
    ''' These four modifier flags are set only by KeyDown and all are cleared by any KeyUp, so
    ''' releasing any key, not just the modifier, turns every one of them off.
    ''' </summary>
    Public IsControlKeyPressed As Boolean
    Public IsShiftKeyPressed As Boolean
    Public IsEndKeyPressed As Boolean
    Public IsInsertKeyPressed As Boolean
    Public IsInCanvasControl As Boolean
    Public SnapToPointX As New PointF(0, 0)
    Public SnapToPointY As New PointF(0, 0)
    Public FoundX As Boolean
    Public FoundY As Boolean

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Designer components are disposed only on an explicit Dispose, and the Finally makes
            ' sure the base control is still disposed if that throws.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ' Mono scales only the location of a user control in a form that scales to its font, so
    ' the size is scaled here too, as .NET does, for the anchors to keep the designer's margins.
    Protected Overrides Sub ScaleControl(ByVal factor As SizeF, ByVal specified As BoundsSpecified)
        MyBase.ScaleControl(factor, specified Or BoundsSpecified.Size)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'CanvasControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Name = "CanvasControl"
        Me.Size = New System.Drawing.Size(833, 513)
        Me.ResumeLayout(False)

    End Sub


    ''' <summary>
    ''' The PreviewKeyDown handler must be attached here so arrow keys reach Me_KeyDown instead of
    ''' moving focus.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        AddHandler PreviewKeyDown, AddressOf MyPreviewKeyDown

    End Sub
    ''' <summary>
    ''' Setting IsInputKey for the four arrow keys tells WinForms to deliver them as KeyDown events
    ''' to this control rather than use them for focus navigation; other keys are left unchanged.
    ''' </summary>
    Private Sub MyPreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs)

        Select Case e.KeyCode
            Case Keys.Up, Keys.Down, Keys.Left, Keys.Right
                e.IsInputKey = True
        End Select

    End Sub

    ''' <summary>
    ''' Each key maps to one command, and for C and L the held modifiers are checked in a fixed
    ''' order: Insert first, then End, then Shift. For example, with Insert and Shift both held, C
    ''' calls AddCurveBefore and Shift is ignored.
    ''' </summary>
    Friend Sub Me_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        'sends keyboard shortcuts to commands


        Select Case e.KeyCode

            ' Escape calls the same SelectingItems as an unshifted A.
            Case Keys.Escape
                MyTopForm.SelectingItems()
            Case Keys.ControlKey
                IsControlKeyPressed = True
            ' Enter finishes the drawing in progress and hands it to MyTopForm to add to the list.
            Case Keys.Enter
                MyTopForm.DoneDrawingAddGraphicToList()
            Case Keys.ShiftKey
                IsShiftKeyPressed = True
            Case Keys.A
                'selects or unselects all graphics
                If IsShiftKeyPressed Then
                    MyTopForm.UnSelectingItems()
                Else
                    MyTopForm.SelectingItems()
                End If
            Case Keys.E
                'sets the condition for editting handles
                MyTopForm.ModifyPoints()
            Case Keys.C
                'sets the condition for curve creation
                If IsInsertKeyPressed Then
                    MyTopForm.AddCurveBefore()
                Else
                    If IsEndKeyPressed Then
                        MyTopForm.AddCurveAfter()
                    Else
                        If IsShiftKeyPressed Then
                            MyTopForm.CurveColumnButtonMode()
                        Else
                            MyTopForm.CurveButtonMode()
                        End If
                    End If
                End If
            Case Keys.D
                'deletes the currently selected line
                MyTopForm.DeleteLine()
            ' Delete removes whole graphics, while D removes only the selected line.
            Case Keys.Delete
                'deletes graphics from the list
                MyTopForm.DeleteGraphObjects()
            Case Keys.End
                IsEndKeyPressed = True
            Case Keys.G
                'lets you align a curve to the grid
                MyTopForm.AlignCurveToGridGraphic()
            Case Keys.H
                'lets you set points horizontals to each other
                MyTopForm.MakePointsHorizontal()
            Case Keys.Insert
                IsInsertKeyPressed = True
            Case Keys.J
                If IsShiftKeyPressed Then
                    'splits curves
                    MyTopForm.SplitCurves()
                Else
                    'joins curves
                    MyTopForm.JoinCurves()
                End If
            Case Keys.L
                'sets line mode
                If IsInsertKeyPressed Then
                    MyTopForm.AddLineBefore()
                Else
                    If IsEndKeyPressed Then
                        MyTopForm.AddLineAfter()
                    Else
                        If IsShiftKeyPressed Then
                            MyTopForm.LineColumnButtonMode()
                        Else
                            MyTopForm.LineButtonMode()
                        End If
                    End If
                End If
            Case Keys.M
                'moves graphics with the mouse
                MyTopForm.MoveGraphic()
            Case Keys.O
                'lets you change the point above to be the bottom of a curve
                MyTopForm.ReversePointOrder()
            Case Keys.P
                'pans the canvas
                MyTopForm.PanCanvas()
            Case Keys.R
                'rotates the selected graphic with mouse movement
                MyTopForm.FreeRotate()
            Case Keys.S
                'scales the selected graphics
                If IsShiftKeyPressed Then
                    MyTopForm.ToggleSnap()
                Else
                    MyTopForm.ScaleUsingTwoPoints()
                End If
            Case Keys.Space
                ' Space reads the mode of the current document's canvas, which may differ from
                ' this instance's own fields, and toggles between curve and line creation by the
                ' menu check state. In any mode other than the two below it does nothing.
                Select Case MyNewCurrentDocument.MyCanvasControl.CurrentMode
                    Case "Creating"
                        If MyTopForm.CurveMenu.Checked Then
                            MyTopForm.LineButtonMode()
                        Else
                            MyTopForm.CurveButtonMode()
                        End If

                    Case "CreatingColumn"
                        If MyTopForm.CurveColumnMenu.Checked Then
                            MyTopForm.LineColumnButtonMode()
                        Else
                            MyTopForm.CurveColumnButtonMode()
                        End If
                End Select
            Case Keys.X
                If IsShiftKeyPressed Then
                    'aligns selected curves along the x axis
                    MyTopForm.AlignCurvesX()
                Else
                    'aligns the selected point with the point in the x direction
                    MyTopForm.AlignPointX()
                End If
            Case Keys.W
                If IsShiftKeyPressed Then
                    'mirrors the selected point around the opposite handle in the y direction
                    MyTopForm.MirrorPointInY()
                Else
                    'mirrors the selected point around the opposite handle in the x direction
                    MyTopForm.MirrorPointInX()
                End If
            Case Keys.V
                'makes points vertical
                MyTopForm.MakePointsVertical()
            Case Keys.Y
                If IsShiftKeyPressed Then
                    'aligns selected curves along the y axis
                    MyTopForm.AlignCurvesY()
                Else
                    'aligns the selected point with the point in the y direction
                    MyTopForm.AlignPointY()
                End If
            Case Keys.U
                If IsShiftKeyPressed Then
                    'aligns selected curves along the x and y axes
                    MyTopForm.AlignCurvesXYGraphic()
                Else
                    'aligns the selected point with the point in the x and y directions
                    MyTopForm.ALignPointXYGraphic()
                End If
            ' Both branches nudge by the same 10 units, so Shift has no effect on the step size;
            ' the move goes through the current document's canvas.
            Case Keys.Down
                If IsShiftKeyPressed Then
                    MyNewCurrentDocument.MyCanvasControl.NudgeObjects(0, 10)
                Else
                    MyNewCurrentDocument.MyCanvasControl.NudgeObjects(0, 10)
                End If
            Case Keys.Up
                If IsShiftKeyPressed Then
                    MyNewCurrentDocument.MyCanvasControl.NudgeObjects(0, -10)
                Else
                    MyNewCurrentDocument.MyCanvasControl.NudgeObjects(0, -10)
                End If
            Case Keys.Right
                If IsShiftKeyPressed Then
                    MyNewCurrentDocument.MyCanvasControl.NudgeObjects(10, 0)
                Else
                    MyNewCurrentDocument.MyCanvasControl.NudgeObjects(10, 0)

                End If
            Case Keys.Left
                If IsShiftKeyPressed Then
                    MyNewCurrentDocument.MyCanvasControl.NudgeObjects(-10, 0)
                Else
                    MyNewCurrentDocument.MyCanvasControl.NudgeObjects(-10, 0)
                End If
        End Select

    End Sub

    ''' <summary>
    ''' All flags are reset on every key release, whichever key it was, until the next KeyDown of
    ''' that modifier sets it again.
    ''' </summary>
    Private Sub Me_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp

        IsControlKeyPressed = False
        IsShiftKeyPressed = False
        IsInsertKeyPressed = False
        IsEndKeyPressed = False

    End Sub


    ''' <summary>
    ''' Call after each edit that should be undoable. Any exception is caught and ignored, so the
    ''' steps after the failing one are skipped silently.
    ''' </summary>
    Public Sub UpdateUndoBuffer()
        'updates the undobuffer
        Try
            ' The movie is stopped first so playback does not run while the object list is
            ' snapshotted and redrawn.
            StopMovie()
            Dim G As Integer
            Dim UndoBufferInstance As New UndoBuffer


            ' IDs are renumbered from 1 in list order before the snapshot, so the stored copy and
            ' any later undo or redo carry sequential IDs.
            For G = 0 To MyGraphicObjects.Count - 1
                MyGraphicObjects.Item(G).ID = G + 1
            Next G

            'resets the buffer if they have changed it after doing an undo
            If UndoRedoIndex < MyUndoBuffer.Count - 1 Then
                For I = 0 To MyUndoBuffer.Count - 2 - UndoRedoIndex
                    MyUndoBuffer.RemoveAt(MyUndoBuffer.Count - 1)
                Next
            End If

            'copies all of the graphic objects to the undo buffer
            UndoBufferInstance.GraphicInstance = CopyBySerialization(MyGraphicObjects)
            MyUndoBuffer.Add(UndoBufferInstance)
            ' Once a 101st entry is added, the oldest is dropped, so the buffer holds at most 100
            ' states and the index settles at 99.
            If MyUndoBuffer.Count > 100 Then
                MyUndoBuffer.RemoveAt(0)
            End If
            UndoRedoIndex = MyUndoBuffer.Count - 1
            ' The flags are set on the live objects after the snapshot is taken, so the stored
            ' copy keeps whatever flag values it had beforehand.
            For G = 0 To MyGraphicObjects.Count - 1
                MyGraphicObjects.Item(G).PathNeedsUpdate = True
                MyGraphicObjects.Item(G).StichesNeedUpdate = True
                For Each GraphicInstance As GraphicOject In MyGraphicObjects.Item(G).ChildGraphic
                    GraphicInstance.PathNeedsUpdate = True
                    GraphicInstance.StichesNeedUpdate = True
                Next
            Next
            UpdateThumbnailGrid = True
            RedrawJustObjects()
            UpdatePropertyGrid()
            ' Only recorded changes mark the document as changed; undo and redo below do not set
            ' this status.
            MyNewCurrentDocument.DocumentStatus = "Changed"

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Marks only paths, not stitches, for rebuilding on every top-level graphic and its children,
    ''' so stitch data is left as it was.
    ''' </summary>
    Public Sub UpdateGraphicsNow()
        'makes sure that all the point are updated
        Try
            For Each GraphicInstance As GraphicOject In MyGraphicObjects
                GraphicInstance.PathNeedsUpdate = True
                For Each ChildGraphicInstance As GraphicOject In GraphicInstance.ChildGraphic
                    ChildGraphicInstance.PathNeedsUpdate = True
                Next
            Next
            UpdateThumbnailGrid = True
            ' While an object is being created it is not yet in MyGraphicObjects, so it gets its
            ' own flag and is drawn through RedrawAll; in every other mode PaintMe is used.
            If CurrentMode = "Creating" Then
                MyCurrentGraphObject.PathNeedsUpdate = True
                RedrawAll(MyCurrentGraphObject)
            Else
                PaintMe()
            End If
        Catch ex As Exception

        End Try
    End Sub
    Public Sub UndoOperation()
        Try
            StopMovie()

            ' An undo needs a state before the current one, so an index of 0 or a buffer of a
            ' single entry does nothing. For example, with index 3 the entry at 2 is restored and
            ' the index becomes 2, while entry 3 stays in the buffer for redo.
            If MyUndoBuffer.Count > 1 And UndoRedoIndex > 0 Then
                MyGraphicObjects = CopyBySerialization(MyUndoBuffer.Item(UndoRedoIndex - 1).GraphicInstance)
                For Each GraphicInstance As GraphicOject In MyGraphicObjects
                    ' InitializeComponents is called on each restored object and on each of its
                    ' children before they are flagged or drawn, in the same order
                    ' CreateNewGraphObject uses for a new object.
                    GraphicInstance.InitializeComponents()
                    For Each ChildGraphicInstance As GraphicOject In GraphicInstance.ChildGraphic
                        ChildGraphicInstance.InitializeComponents()
                    Next
                Next

                ' IDs are not renumbered here; they come from the snapshot as numbered when it was
                ' recorded.
                UndoRedoIndex -= 1
                For G = 0 To MyGraphicObjects.Count - 1
                    MyGraphicObjects.Item(G).PathNeedsUpdate = True
                    MyGraphicObjects.Item(G).StichesNeedUpdate = True

                    For Each GraphicInstance As GraphicOject In MyGraphicObjects.Item(G).ChildGraphic
                        GraphicInstance.PathNeedsUpdate = True
                        GraphicInstance.StichesNeedUpdate = True
                    Next
                Next
                ' As after a recorded change, the thumbnails and the grid show the restored objects.
                UpdateThumbnailGrid = True
                RedrawJustObjects()
                UpdatePropertyGrid()
            End If
        Catch ex As Exception

        End Try
    End Sub
    Public Sub RedoOperation()
        Try
            StopMovie()

            ' A redo needs an entry above the current index. For example, with Count 4 and index 1
            ' the entry at 2 is restored and the index becomes 2; after UpdateUndoBuffer
            ' truncates, no such entry exists.
            If MyUndoBuffer.Count > 0 And UndoRedoIndex < MyUndoBuffer.Count - 1 Then
                MyGraphicObjects = CopyBySerialization(MyUndoBuffer.Item(UndoRedoIndex + 1).GraphicInstance)
                For Each GraphicInstance As GraphicOject In MyGraphicObjects
                    GraphicInstance.InitializeComponents()
                    For Each ChildGraphicInstance As GraphicOject In GraphicInstance.ChildGraphic
                        ChildGraphicInstance.InitializeComponents()
                    Next
                Next
                ' The index moves only after the list has been restored, so if the copy throws,
                ' the index keeps matching the objects still on screen.
                UndoRedoIndex += 1
                For G = 0 To MyGraphicObjects.Count - 1
                    MyGraphicObjects.Item(G).PathNeedsUpdate = True
                    MyGraphicObjects.Item(G).StichesNeedUpdate = True
                    For Each GraphicInstance As GraphicOject In MyGraphicObjects.Item(G).ChildGraphic
                        GraphicInstance.PathNeedsUpdate = True
                        GraphicInstance.StichesNeedUpdate = True
                    Next
                Next
                UpdateThumbnailGrid = True
                RedrawJustObjects()
                UpdatePropertyGrid()
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Replaces the object under construction with a new one. InitializeComponents runs before
    ''' SetToDefaults, and on an exception the old MyCurrentGraphObject may already be replaced.
    ''' </summary>
    Public Sub CreateNewGraphObject()
        Try

            MyCurrentGraphObject = New GraphicOject
            MyCurrentGraphObject.InitializeComponents()
            MyCurrentGraphObject.SetToDefaults()

        Catch ex As Exception

        End Try
    End Sub

End Class
