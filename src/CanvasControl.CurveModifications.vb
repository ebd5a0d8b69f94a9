' Moves, spaces, aligns, mirrors and nudges curves on the canvas by rewriting the stored points of
' objects in MyGraphicObjects. The path points, jump anchor points and child path points of an
' object are always shifted by the same amount, so an object and its children move as one.
' Aligning and mirroring are two-click operations: a first call stores the picked curve, handle
' and group GUID in the MultiStep fields and sets MultiStepIndex to 1, and a later call reads
' them, computes an offset from the second pick and applies it. A non-empty MultiStepGroupGUID
' widens the change to every non-construction object of that group. Construction lines are never
' moved, and the operations end by calling UpdateUndoBuffer.
Imports System.Drawing.Drawing2D
Imports Microsoft.VisualBasic.ApplicationServices
Imports System.Math
Imports System.Runtime.InteropServices

Partial Public Class CanvasControl
    Inherits UserControl

#Region " Curve Modifications "

    ''' <summary>
    ''' Spaces the picked points of MultiPointIndexes evenly and carries each point's curve, or its
    ''' whole group, along with it. The axis comes from CurrentMode. Fewer than three picks change
    ''' nothing.
    ''' </summary>
    Public Sub SpaceCurvesEqually()
        ' Leaving here also keeps MultiPointIndexes and the MultiStep state unchanged and records
        ' no undo entry.
        If MultiPointIndexes.Count < 3 Then Exit Sub
        ' The two lists are filled in step, so index i in both belongs to the i-th entry of
        ' MultiPointIndexes. PointF is a structure, so adding thisPoint to both lists stores two
        ' separate copies, and later changes to the new list leave the old one intact.
        Dim OldMultiPointsBeginPoints As New List(Of PointF)
        Dim NewMultiPointsBeginPoints As New List(Of PointF)
        For Each thisMultiPointItem As MultiPointsClass In MultiPointIndexes
            Dim thisPoint As New PointF
            ' A pick on a child curve reads its handle from the child's path. Otherwise it reads
            ' from the parent's own path, so the handle index refers to a different list in each
            ' case.
            If thisMultiPointItem.MultiStepIsChild Then
                thisPoint.X = MyGraphicObjects(thisMultiPointItem.ParentCurve).ChildGraphic(thisMultiPointItem.ChildCurve).PathPoints(thisMultiPointItem.Handle).X
                thisPoint.Y = MyGraphicObjects(thisMultiPointItem.ParentCurve).ChildGraphic(thisMultiPointItem.ChildCurve).PathPoints(thisMultiPointItem.Handle).Y
            Else
                thisPoint.X = MyGraphicObjects(thisMultiPointItem.ParentCurve).PathPoints(thisMultiPointItem.Handle).X
                thisPoint.Y = MyGraphicObjects(thisMultiPointItem.ParentCurve).PathPoints(thisMultiPointItem.Handle).Y
            End If
            OldMultiPointsBeginPoints.Add(thisPoint)
            NewMultiPointsBeginPoints.Add(thisPoint)
        Next
        ' No return value is used here; the spaced positions are read back from
        ' NewMultiPointsBeginPoints below. In any other mode the list is left as captured, so
        ' every delta below comes out as zero.
        Select Case CurrentMode
            Case "SpaceCurveEquallyVertical"
                EvenlySpacePoints(NewMultiPointsBeginPoints, "Vertical")
            Case "SpaceCurveEquallyHorizontal"
                EvenlySpacePoints(NewMultiPointsBeginPoints, "Horizontal")
            Case "SpaceCurveEquallyBoth"
                EvenlySpacePoints(NewMultiPointsBeginPoints, "All")
        End Select

        ' LineIndex pairs each pick with its old and new positions. Each offset is new minus old:
        ' a pick captured at (10, 20) and spaced to (10, 35) moves its curve by (0, 15).
        Dim LineIndex As Integer
        LineIndex = 0
        For Each thisMultiPointItem As MultiPointsClass In MultiPointIndexes
            ' With a group GUID, every non-construction object carrying that GUID is shifted by
            ' this pick's delta. If two picks share a group, the group is shifted once for each of
            ' them, and the deltas add up.
            If thisMultiPointItem.MultiStepGroupID <> Guid.Empty Then
                For i As Integer = 0 To MyGraphicObjects.Count - 1
                    Dim thisGraphicObject As GraphicOject
                    thisGraphicObject = MyGraphicObjects(i)
                    If thisGraphicObject.GroupGUID = thisMultiPointItem.MultiStepGroupID And thisGraphicObject.ConstructionLine = False Then
                        ' The path, its jump anchors and each child path get the same delta, so
                        ' the parts of an object keep their relative positions.
                        thisGraphicObject.PathPoints = TranslatePoints(thisGraphicObject.PathPoints.ToArray, NewMultiPointsBeginPoints(LineIndex).X - OldMultiPointsBeginPoints(LineIndex).X, NewMultiPointsBeginPoints(LineIndex).Y - OldMultiPointsBeginPoints(LineIndex).Y)

                        thisGraphicObject.JumpAnchorPoints = TranslatePoints(thisGraphicObject.JumpAnchorPoints.ToArray, NewMultiPointsBeginPoints(LineIndex).X - OldMultiPointsBeginPoints(LineIndex).X, NewMultiPointsBeginPoints(LineIndex).Y - OldMultiPointsBeginPoints(LineIndex).Y)

                        For Each thisChild As GraphicOject In thisGraphicObject.ChildGraphic
                            thisChild.PathPoints = TranslatePoints(thisChild.PathPoints.ToArray, NewMultiPointsBeginPoints(LineIndex).X - OldMultiPointsBeginPoints(LineIndex).X, NewMultiPointsBeginPoints(LineIndex).Y - OldMultiPointsBeginPoints(LineIndex).Y)
                        Next
                        ' Flags the object because its point lists were replaced.
                        thisGraphicObject.PathNeedsUpdate = True
                    End If
                Next
            Else
                ' Even when the pick was on a child handle, ParentCurve is used, so the whole
                ' parent and all of its children move together.
                Dim thisGraphicObject As GraphicOject
                thisGraphicObject = MyGraphicObjects(thisMultiPointItem.ParentCurve)
                ' A skipped construction line still advances LineIndex further down, which keeps
                ' the later picks paired with their own positions.
                If thisGraphicObject.ConstructionLine = False Then

                    thisGraphicObject.PathPoints = TranslatePoints(thisGraphicObject.PathPoints.ToArray, NewMultiPointsBeginPoints(LineIndex).X - OldMultiPointsBeginPoints(LineIndex).X, NewMultiPointsBeginPoints(LineIndex).Y - OldMultiPointsBeginPoints(LineIndex).Y)

                    thisGraphicObject.JumpAnchorPoints = TranslatePoints(thisGraphicObject.JumpAnchorPoints.ToArray, NewMultiPointsBeginPoints(LineIndex).X - OldMultiPointsBeginPoints(LineIndex).X, NewMultiPointsBeginPoints(LineIndex).Y - OldMultiPointsBeginPoints(LineIndex).Y)

                    For Each thisChild As GraphicOject In thisGraphicObject.ChildGraphic
                        thisChild.PathPoints = TranslatePoints(thisChild.PathPoints.ToArray, NewMultiPointsBeginPoints(LineIndex).X - OldMultiPointsBeginPoints(LineIndex).X, NewMultiPointsBeginPoints(LineIndex).Y - OldMultiPointsBeginPoints(LineIndex).Y)
                    Next
                    thisGraphicObject.PathNeedsUpdate = True
                End If
            End If
            LineIndex += 1
        Next

        ' In each of the three spacing modes, the pick list and the multi-step state are cleared
        ' so the next spacing starts from no picks. In any other mode the picks are kept.
        Select Case CurrentMode
            Case "SpaceCurveEquallyVertical"
                MultiStepIndex = 0
                MultiStepGroupGUID = Guid.Empty
                MultiPointIndexes.Clear()
            Case "SpaceCurveEquallyHorizontal"
                MultiStepIndex = 0
                MultiStepGroupGUID = Guid.Empty
                MultiPointIndexes.Clear()
            Case "SpaceCurveEquallyBoth"
                MultiStepIndex = 0
                MultiStepGroupGUID = Guid.Empty
                MultiPointIndexes.Clear()
        End Select
        ' An undo entry is recorded on every spacing, even when no point moved.
        UpdateUndoBuffer()

    End Sub

    ''' <summary>
    ''' Each call advances a two-step alignment that is tracked in MultiStepIndex. Step one records
    ''' the handle to be moved. Step two records the target handle, or uses the snapped mouse point
    ''' in AlignCurveToGrid mode, and moves the first curve or its group by the difference through
    ''' MoveOjects.
    ''' </summary>
    Public Sub AlignCurves()

        ' These are handed to IsOverWhichCurveAndHandle. The steps below read them as the picked
        ' curve index, child index, handle index, and whether the pick is on a child.
        Dim OverPolyLineIndex As Integer
        Dim OverHandleIndex As Integer
        Dim OverChildCurveIndex As Integer
        Dim OverChildCurve As Boolean = False

        Dim EndLoop As Boolean = False
        ' The hit test does not depend on CurveIndex. The loop therefore acts on the first
        ' selected object it finds, and does nothing when no object is selected.
        For CurveIndex As Integer = 0 To MyGraphicObjects.Count - 1
            Dim thisGraphicObject As GraphicOject
            thisGraphicObject = MyGraphicObjects(CurveIndex)
            If thisGraphicObject.Selected = True Then
                ' Or evaluates both sides, so the hit test always runs. In AlignCurveToGrid mode
                ' at step two, the step proceeds even when no handle is under the mouse, because
                ' the target comes from the snapped mouse point.
                If IsOverWhichCurveAndHandle(Me, OverPolyLineIndex, OverChildCurveIndex, OverHandleIndex, OverChildCurve) = True Or (CurrentMode = "AlignCurveToGrid" And MultiStepIndex = 1) Then
                    Select Case MultiStepIndex
                        Case 0
                            ' Step one refuses a construction curve with a message and leaves
                            ' MultiStepIndex at 0, so the user has to pick again.
                            If MyGraphicObjects(OverPolyLineIndex).ConstructionLine = False Then
                                If CurrentMode = "AlignCurveInX" Then StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.AlignCurveInXStep2
                                If CurrentMode = "AlignCurveInY" Then StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.AlignCurveInYStep2
                                If CurrentMode = "AlignCurveInXY" Then StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.AlignCurveInXYStep2
                                If CurrentMode = "AlignCurveToGrid" Then StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.AlignCurvesToGridStep2
                                ' These fields outlive this call. Step two and MoveOjects read
                                ' them.
                                MultiStepHandle1 = OverHandleIndex
                                MultiStepParentCurve1 = OverPolyLineIndex
                                MultiStepChildCurve1 = OverChildCurveIndex
                                MultiStepIsChild1 = OverChildCurve
                                MultiStepIndex = 1
                                ' The GUID comes from the selected object found by the loop, not
                                ' from the curve under the mouse. An empty GUID makes MoveOjects
                                ' move only MultiStepParentCurve1.
                                MultiStepGroupGUID = thisGraphicObject.GroupGUID
                                EndLoop = True
                            Else
                                MsgBox("Construction graphics are locked they cannot be aligned.")
                                EndLoop = True
                            End If
                        Case 1
                            ' The status text is reset to the step-one instruction, ready for the
                            ' next alignment.
                            If CurrentMode = "AlignCurveInX" Then StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.AlignCurveInXStep1
                            If CurrentMode = "AlignCurveInY" Then StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.AlignCurveInYStep1
                            If CurrentMode = "AlignCurveInXY" Then StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.AlignCurveInXYStep1
                            If CurrentMode = "AlignCurveToGrid" Then StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.AlignCurvesToGridStep1
                            MultiStepHandle2 = OverHandleIndex
                            MultiStepParentCurve2 = OverPolyLineIndex
                            MultiStepChildCurve2 = OverChildCurveIndex
                            MultiStepIsChild2 = OverChildCurve
                            MultiStepIndex = 0

                            Dim OldControlHandleX1 As Single
                            Dim OldControlHandleY1 As Single
                            Dim OldControlHandleX2 As Single
                            Dim OldControlHandleY2 As Single

                            ' The first handle is the point that will be moved onto the target.
                            If MultiStepIsChild1 Then
                                OldControlHandleX1 = MyGraphicObjects(MultiStepParentCurve1).ChildGraphic(MultiStepChildCurve1).PathPoints(MultiStepHandle1).X
                                OldControlHandleY1 = MyGraphicObjects(MultiStepParentCurve1).ChildGraphic(MultiStepChildCurve1).PathPoints(MultiStepHandle1).Y
                            Else
                                OldControlHandleX1 = MyGraphicObjects(MultiStepParentCurve1).PathPoints(MultiStepHandle1).X
                                OldControlHandleY1 = MyGraphicObjects(MultiStepParentCurve1).PathPoints(MultiStepHandle1).Y
                            End If

                            If MultiStepIsChild2 Then
                                OldControlHandleX2 = MyGraphicObjects(MultiStepParentCurve2).ChildGraphic(MultiStepChildCurve2).PathPoints(MultiStepHandle2).X
                                OldControlHandleY2 = MyGraphicObjects(MultiStepParentCurve2).ChildGraphic(MultiStepChildCurve2).PathPoints(MultiStepHandle2).Y
                            Else
                                OldControlHandleX2 = MyGraphicObjects(MultiStepParentCurve2).PathPoints(MultiStepHandle2).X
                                OldControlHandleY2 = MyGraphicObjects(MultiStepParentCurve2).PathPoints(MultiStepHandle2).Y
                            End If


                            Dim ToOffsetX As Single
                            Dim ToOffsetY As Single
                            ' The offset is the target minus the source. With handle 1 at (40, 10)
                            ' and handle 2 at (100, 70), AlignCurveInX gives (60, 0) and
                            ' AlignCurveInXY gives (60, 60). AlignCurveToGrid replaces handle 2
                            ' with the snapped mouse point before subtracting.
                            Select Case CurrentMode
                                Case "AlignCurveInX"
                                    ToOffsetX = OldControlHandleX2 - OldControlHandleX1
                                    ToOffsetY = 0
                                Case "AlignCurveInY"
                                    ToOffsetX = 0
                                    ToOffsetY = OldControlHandleY2 - OldControlHandleY1
                                Case "AlignCurveInXY"
                                    ToOffsetX = OldControlHandleX2 - OldControlHandleX1
                                    ToOffsetY = OldControlHandleY2 - OldControlHandleY1
                                Case "AlignCurveToGrid"
                                    OldControlHandleX2 = CurrentSnapToGridTransformedMousePoint.X
                                    OldControlHandleY2 = CurrentSnapToGridTransformedMousePoint.Y
                                    ToOffsetX = OldControlHandleX2 - OldControlHandleX1
                                    ToOffsetY = OldControlHandleY2 - OldControlHandleY1
                            End Select

                            ' MoveOjects reads MultiStepGroupGUID and MultiStepParentCurve1 from
                            ' step one, so it has to run before another step-one pick overwrites
                            ' them.
                            MoveOjects(ToOffsetX, ToOffsetY)

                            MultiStepIndex = 0
                            EndLoop = True
                    End Select
                End If
            End If
            ' Only one step is handled per call, even if several objects are selected.
            If EndLoop = True Then Exit For
        Next

    End Sub

    ''' <summary>
    ''' Translates points in place by the given offsets, using the state left by step one. With
    ''' MultiStepGroupGUID set, it moves every non-construction object in that group. Otherwise it
    ''' moves only MultiStepParentCurve1 together with its children.
    ''' </summary>
    Public Sub MoveOjects(XOffset As Single, YOffset As Single)


        If MultiStepGroupGUID <> Guid.Empty Then
            For i As Integer = 0 To MyGraphicObjects.Count - 1
                Dim thisGraphicObject As GraphicOject
                thisGraphicObject = MyGraphicObjects(i)
                If thisGraphicObject.GroupGUID = MultiStepGroupGUID And thisGraphicObject.ConstructionLine = False Then
                    ' PointF is a structure, so each point is replaced by a new value instead of
                    ' having its X and Y changed through the indexer.
                    For p As Integer = 0 To thisGraphicObject.PathPoints.Count - 1
                        thisGraphicObject.PathPoints(p) = New PointF(thisGraphicObject.PathPoints(p).X + XOffset, thisGraphicObject.PathPoints(p).Y + YOffset)
                    Next
                    For p As Integer = 0 To thisGraphicObject.JumpAnchorPoints.Count - 1
                        thisGraphicObject.JumpAnchorPoints(p) = New PointF(thisGraphicObject.JumpAnchorPoints(p).X + XOffset, thisGraphicObject.JumpAnchorPoints(p).Y + YOffset)
                    Next
                    For Each thisChild As GraphicOject In thisGraphicObject.ChildGraphic
                        For p As Integer = 0 To thisChild.PathPoints.Count - 1
                            thisChild.PathPoints(p) = New PointF(thisChild.PathPoints(p).X + XOffset, thisChild.PathPoints(p).Y + YOffset)
                        Next
                    Next
                End If
            Next
            ' In the group branch, an undo entry is recorded even when every member was a
            ' construction line and nothing moved.
            UpdateUndoBuffer()
        Else
            ' When the single curve is a construction line, nothing moves and no undo entry is
            ' recorded.
            If MyGraphicObjects(MultiStepParentCurve1).ConstructionLine = False Then
                For p As Integer = 0 To MyGraphicObjects(MultiStepParentCurve1).PathPoints.Count - 1
                    MyGraphicObjects(MultiStepParentCurve1).PathPoints(p) = New PointF(MyGraphicObjects(MultiStepParentCurve1).PathPoints(p).X + XOffset, MyGraphicObjects(MultiStepParentCurve1).PathPoints(p).Y + YOffset)
                Next
                For p As Integer = 0 To MyGraphicObjects(MultiStepParentCurve1).JumpAnchorPoints.Count - 1
                    MyGraphicObjects(MultiStepParentCurve1).JumpAnchorPoints(p) = New PointF(MyGraphicObjects(MultiStepParentCurve1).JumpAnchorPoints(p).X + XOffset, MyGraphicObjects(MultiStepParentCurve1).JumpAnchorPoints(p).Y + YOffset)
                Next
                For Each thisChild As GraphicOject In MyGraphicObjects(MultiStepParentCurve1).ChildGraphic
                    For p As Integer = 0 To thisChild.PathPoints.Count - 1
                        thisChild.PathPoints(p) = New PointF(thisChild.PathPoints(p).X + XOffset, thisChild.PathPoints(p).Y + YOffset)
                    Next
                Next
                UpdateUndoBuffer()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Moves every selected non-construction object by the offset. An offset of (1, 0) shifts each
    ''' of them one unit to the right. It works on the canvas of StartUp.MyNewCurrentDocument rather
    ''' than on Me.
    ''' </summary>
    Public Sub NudgeObjects(XOffset As Single, YOffset As Single)

        For Each thisGraphicObject As GraphicOject In StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects
            If thisGraphicObject.Selected = True And thisGraphicObject.ConstructionLine = False Then
                ' Each object's path, its jump anchors and its child paths get the same offset, so
                ' the object stays together.
                thisGraphicObject.PathPoints = TranslatePoints(thisGraphicObject.PathPoints.ToArray, XOffset, YOffset)
                thisGraphicObject.JumpAnchorPoints = TranslatePoints(thisGraphicObject.JumpAnchorPoints.ToArray, XOffset, YOffset)

                For Each thisChild As GraphicOject In thisGraphicObject.ChildGraphic
                    thisChild.PathPoints = TranslatePoints(thisChild.PathPoints.ToArray, XOffset, YOffset)
                Next
                thisGraphicObject.PathNeedsUpdate = True
            End If
        Next
        ' An undo entry is recorded even when nothing was selected.
        StartUp.MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()

    End Sub

    ''' <summary>
    ''' Each call advances a two-step mirror that is tracked in MultiStepIndex. Step one picks the
    ''' curve or its group. Step two picks a handle whose X (for MirrorCurveInX) or Y (for
    ''' MirrorCurveInY) becomes the mirror axis. Each point p moves by twice its distance to the
    ''' axis, which lands it at 2 × axis − p.
    ''' </summary>
    Public Sub MirrorCurve()

        Dim OverPolyLineIndex As Integer
        Dim OverHandleIndex As Integer
        Dim OverChildCurveIndex As Integer
        Dim OverChildCurve As Boolean = False

        Dim EndLoop As Boolean = False
        For CurveIndex As Integer = 0 To MyGraphicObjects.Count - 1
            Dim thisGraphicObject As GraphicOject
            thisGraphicObject = MyGraphicObjects(CurveIndex)
            If thisGraphicObject.Selected = True Then
                ' The AlignCurveToGrid test is false in the mirror modes, so both steps here need
                ' a handle under the mouse.
                If IsOverWhichCurveAndHandle(Me, OverPolyLineIndex, OverChildCurveIndex, OverHandleIndex, OverChildCurve) = True Or (CurrentMode = "AlignCurveToGrid" And MultiStepIndex = 1) Then
                    Select Case MultiStepIndex
                        Case 0
                            ' Step one refuses a construction curve with a message and stays at
                            ' step one.
                            If MyGraphicObjects(OverPolyLineIndex).ConstructionLine = False Then
                                If CurrentMode = "MirrorCurveInX" Then StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.MirrorCurveInXStep2
                                If CurrentMode = "MirrorCurveInY" Then StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.MirrorCurveInYStep2
                                MultiStepHandle1 = OverHandleIndex
                                MultiStepParentCurve1 = OverPolyLineIndex
                                MultiStepChildCurve1 = OverChildCurveIndex
                                MultiStepIsChild1 = OverChildCurve
                                MultiStepIndex = 1
                                ' As in AlignCurves, the group GUID comes from the first selected
                                ' object, and an empty GUID limits the mirror to
                                ' MultiStepParentCurve1.
                                MultiStepGroupGUID = thisGraphicObject.GroupGUID
                                EndLoop = True
                            Else
                                MsgBox("Construction graphics are locked they cannot be mirrored.")
                                EndLoop = True
                            End If
                        Case 1
                            ' The status text is reset to the step-one instruction, ready for the
                            ' next mirror.
                            If CurrentMode = "MirrorCurveInX" Then StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.MirrorCurveInXStep1
                            If CurrentMode = "MirrorCurveInY" Then StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.MirrorCurveInYStep1
                            MultiStepHandle2 = OverHandleIndex
                            MultiStepParentCurve2 = OverPolyLineIndex
                            MultiStepChildCurve2 = OverChildCurveIndex
                            MultiStepIsChild2 = OverChildCurve
                            MultiStepIndex = 0

                            Dim XPos1 As Single
                            Dim YPos1 As Single
                            Dim XPos2 As Single
                            Dim YPos2 As Single

                            ' Only the second handle is read here; its coordinates define the
                            ' axis. The first pick's handle position is not used, only its curve
                            ' index and group.
                            If MultiStepIsChild2 Then
                                XPos2 = MyGraphicObjects(MultiStepParentCurve2).ChildGraphic(MultiStepChildCurve2).PathPoints(MultiStepHandle2).X
                                YPos2 = MyGraphicObjects(MultiStepParentCurve2).ChildGraphic(MultiStepChildCurve2).PathPoints(MultiStepHandle2).Y
                            Else
                                XPos2 = MyGraphicObjects(MultiStepParentCurve2).PathPoints(MultiStepHandle2).X
                                YPos2 = MyGraphicObjects(MultiStepParentCurve2).PathPoints(MultiStepHandle2).Y
                            End If

                            ' In the group branch every member with the GUID is mirrored, except
                            ' its construction lines, which stay locked as in MoveOjects.
                            If MultiStepGroupGUID <> Guid.Empty Then
                                For i As Integer = 0 To MyGraphicObjects.Count - 1
                                    Dim GroupGraphicObject As GraphicOject
                                    GroupGraphicObject = MyGraphicObjects(i)
                                    If GroupGraphicObject.GroupGUID = MultiStepGroupGUID And GroupGraphicObject.ConstructionLine = False Then

                                        ' Every point gets its own offset to the axis. With the
                                        ' axis at x = 50, a point at x = 30 has an offset of 20
                                        ' and moves to x = 70, while a point on the axis stays
                                        ' where it is.
                                        For p As Integer = 0 To GroupGraphicObject.PathPoints.Count - 1
                                            XPos1 = GroupGraphicObject.PathPoints(p).X
                                            YPos1 = GroupGraphicObject.PathPoints(p).Y
                                            Dim ToOffsetX As Single
                                            Dim ToOffsetY As Single
                                            Select Case CurrentMode
                                                Case "MirrorCurveInX"
                                                    ToOffsetX = XPos2 - XPos1
                                                    ToOffsetY = 0
                                                Case "MirrorCurveInY"
                                                    ToOffsetX = 0
                                                    ToOffsetY = YPos2 - YPos1
                                            End Select
                                            ' Adding twice the offset reflects the point across
                                            ' the axis. Only one coordinate changes, because the
                                            ' other offset is 0.
                                            GroupGraphicObject.PathPoints(p) = New PointF(GroupGraphicObject.PathPoints(p).X + (2 * ToOffsetX), GroupGraphicObject.PathPoints(p).Y + (2 * ToOffsetY))
                                        Next
                                        ' Jump anchor points are reflected across the same axis,
                                        ' so they keep matching the mirrored path.
                                        For p As Integer = 0 To GroupGraphicObject.JumpAnchorPoints.Count - 1
                                            XPos1 = GroupGraphicObject.JumpAnchorPoints(p).X
                                            YPos1 = GroupGraphicObject.JumpAnchorPoints(p).Y
                                            Dim ToOffsetX As Single
                                            Dim ToOffsetY As Single
                                            Select Case CurrentMode
                                                Case "MirrorCurveInX"
                                                    ToOffsetX = XPos2 - XPos1
                                                    ToOffsetY = 0
                                                Case "MirrorCurveInY"
                                                    ToOffsetX = 0
                                                    ToOffsetY = YPos2 - YPos1
                                            End Select
                                            GroupGraphicObject.JumpAnchorPoints(p) = New PointF(GroupGraphicObject.JumpAnchorPoints(p).X + (2 * ToOffsetX), GroupGraphicObject.JumpAnchorPoints(p).Y + (2 * ToOffsetY))
                                        Next
                                        ' Child paths are reflected as well, so the children stay
                                        ' attached to their mirrored parent.
                                        For Each thisChild As GraphicOject In GroupGraphicObject.ChildGraphic
                                            For p As Integer = 0 To thisChild.PathPoints.Count - 1
                                                XPos1 = thisChild.PathPoints(p).X
                                                YPos1 = thisChild.PathPoints(p).Y
                                                Dim ToOffsetX As Single
                                                Dim ToOffsetY As Single
                                                Select Case CurrentMode
                                                    Case "MirrorCurveInX"
                                                        ToOffsetX = XPos2 - XPos1
                                                        ToOffsetY = 0
                                                    Case "MirrorCurveInY"
                                                        ToOffsetX = 0
                                                        ToOffsetY = YPos2 - YPos1
                                                End Select
                                                thisChild.PathPoints(p) = New PointF(thisChild.PathPoints(p).X + (2 * ToOffsetX), thisChild.PathPoints(p).Y + (2 * ToOffsetY))
                                            Next
                                        Next
                                    End If
                                Next
                            Else
                                ' This branch needs no construction-line test, because step one
                                ' has already refused a construction curve as
                                ' MultiStepParentCurve1.
                                For p As Integer = 0 To MyGraphicObjects(MultiStepParentCurve1).PathPoints.Count - 1
                                    XPos1 = MyGraphicObjects(MultiStepParentCurve1).PathPoints(p).X
                                    YPos1 = MyGraphicObjects(MultiStepParentCurve1).PathPoints(p).Y
                                    Dim ToOffsetX As Single
                                    Dim ToOffsetY As Single
                                    Select Case CurrentMode
                                        Case "MirrorCurveInX"
                                            ToOffsetX = XPos2 - XPos1
                                            ToOffsetY = 0
                                        Case "MirrorCurveInY"
                                            ToOffsetX = 0
                                            ToOffsetY = YPos2 - YPos1
                                    End Select
                                    ' The same reflection applies: the new coordinate is 2 × axis
                                    ' − old coordinate in the mirrored direction.
                                    MyGraphicObjects(MultiStepParentCurve1).PathPoints(p) = New PointF(MyGraphicObjects(MultiStepParentCurve1).PathPoints(p).X + (2 * ToOffsetX), MyGraphicObjects(MultiStepParentCurve1).PathPoints(p).Y + (2 * ToOffsetY))
                                Next
                                For p As Integer = 0 To MyGraphicObjects(MultiStepParentCurve1).JumpAnchorPoints.Count - 1
                                    XPos1 = MyGraphicObjects(MultiStepParentCurve1).JumpAnchorPoints(p).X
                                    YPos1 = MyGraphicObjects(MultiStepParentCurve1).JumpAnchorPoints(p).Y
                                    Dim ToOffsetX As Single
                                    Dim ToOffsetY As Single
                                    Select Case CurrentMode
                                        Case "MirrorCurveInX"
                                            ToOffsetX = XPos2 - XPos1
                                            ToOffsetY = 0
                                        Case "MirrorCurveInY"
                                            ToOffsetX = 0
                                            ToOffsetY = YPos2 - YPos1
                                    End Select
                                    MyGraphicObjects(MultiStepParentCurve1).JumpAnchorPoints(p) = New PointF(MyGraphicObjects(MultiStepParentCurve1).JumpAnchorPoints(p).X + (2 * ToOffsetX), MyGraphicObjects(MultiStepParentCurve1).JumpAnchorPoints(p).Y + (2 * ToOffsetY))
                                Next
                                ' The children of the single curve are mirrored across the same
                                ' axis as their parent.
                                For Each thisChild As GraphicOject In MyGraphicObjects(MultiStepParentCurve1).ChildGraphic
                                    For p As Integer = 0 To thisChild.PathPoints.Count - 1
                                        XPos1 = thisChild.PathPoints(p).X
                                        YPos1 = thisChild.PathPoints(p).Y
                                        Dim ToOffsetX As Single
                                        Dim ToOffsetY As Single
                                        Select Case CurrentMode
                                            Case "MirrorCurveInX"
                                                ToOffsetX = XPos2 - XPos1
                                                ToOffsetY = 0
                                            Case "MirrorCurveInY"
                                                ToOffsetX = 0
                                                ToOffsetY = YPos2 - YPos1
                                        End Select
                                        thisChild.PathPoints(p) = New PointF(thisChild.PathPoints(p).X + (2 * ToOffsetX), thisChild.PathPoints(p).Y + (2 * ToOffsetY))
                                    Next
                                Next
                            End If

                            ' A single undo entry covers the whole mirror, whether one curve or a
                            ' whole group was changed.
                            UpdateUndoBuffer()

                            MultiStepIndex = 0
                            EndLoop = True
                    End Select
                End If
            End If
            ' Only one step is handled per call, even if several objects are selected.
            If EndLoop = True Then Exit For
        Next

    End Sub

#End Region

End Class
