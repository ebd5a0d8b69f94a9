' Deletes a point from the selected stitch graphic under the mouse cursor. RemoveLine hit-tests
' the handle paths of each selected, non-construction graphic against CurrentMousePoint, and it
' acts only on the first handle hit. If that handle is an endpoint that closes a curve segment,
' the endpoint and its two preceding control points are removed; any other endpoint is removed
' alone. Manual satin lines get the same removals on their child graphics. PathPoints and
' PointTypes are parallel lists, so both are always trimmed at the same index. A graphic left with
' no points is dropped from MyGraphicObjects, and every successful deletion ends with
' UpdateUndoBuffer.
Imports QuadaFen.StartUp

Partial Public Class CanvasControl
    Inherits UserControl

    Public Sub RemoveLine()

        ' Set on the first handle hit so both loops stop, and so the outer loop does not index
        ' MyGraphicObjects again after an item was removed from it.
        Dim HandleHit As Boolean

        For i = 0 To MyGraphicObjects.Count - 1
            Dim ActiveStitchObject As GraphicOject = MyGraphicObjects.Item(i)
            If ActiveStitchObject.Selected And ActiveStitchObject.ConstructionLine = False Then
                For j = 0 To ActiveStitchObject.HandlePath.Count - 1

                    ' IsVisible tests whether the mouse point lies inside the handle's
                    ' GraphicsPath, so only the handle under the cursor can trigger a deletion.
                    If ActiveStitchObject.HandlePath.Item(j).IsVisible(CurrentMousePoint) Then
                        ' The removal index comes from the graphic's OverThisHandle value, not
                        ' from j.
                        MultiStepHandle1 = ActiveStitchObject.OverThisHandle
                        ' With two or fewer handles, no endpoint can be preceded by two control
                        ' points, so only a single-point removal is possible.
                        If (ActiveStitchObject.HandlePath.Count > 2) Then

                            ' Matches an endpoint that closes a cubic segment. For example, with
                            ' types EndPoint, ControlPoint, ControlPoint, EndPoint and a hit at 3,
                            ' the test passes because indices 2 and 1 are control points.
                            If (j >= 2 AndAlso ActiveStitchObject.PointTypes.Item(j) = "EndPoint" AndAlso ActiveStitchObject.PointTypes.Item(j - 1) = "ControlPoint" AndAlso ActiveStitchObject.PointTypes.Item(j - 2) = "ControlPoint") Then
                                ' Removes from the highest index downward so the lower indices
                                ' stay valid. In the example, indices 3, 2 and 1 go, leaving only
                                ' the first EndPoint.
                                ActiveStitchObject.PathPoints.RemoveAt(MultiStepHandle1)
                                ActiveStitchObject.PointTypes.RemoveAt(MultiStepHandle1)

                                ActiveStitchObject.PathPoints.RemoveAt(MultiStepHandle1 - 1)
                                ActiveStitchObject.PointTypes.RemoveAt(MultiStepHandle1 - 1)
                                ActiveStitchObject.PathPoints.RemoveAt(MultiStepHandle1 - 2)
                                ActiveStitchObject.PointTypes.RemoveAt(MultiStepHandle1 - 2)
                                ' Manual satin children hold point lists that run parallel to the
                                ' parent's, so the same three indices are removed from each child
                                ' to keep them aligned.
                                If ActiveStitchObject.TypeOfStichLine = "Satin" And ActiveStitchObject.SatinManual = True Then
                                    For Each LeftRightStitch As GraphicOject In ActiveStitchObject.ChildGraphic

                                        LeftRightStitch.PathPoints.RemoveAt(MultiStepHandle1)
                                        LeftRightStitch.PointTypes.RemoveAt(MultiStepHandle1)

                                        LeftRightStitch.PathPoints.RemoveAt(MultiStepHandle1 - 1)
                                        LeftRightStitch.PointTypes.RemoveAt(MultiStepHandle1 - 1)
                                        LeftRightStitch.PathPoints.RemoveAt(MultiStepHandle1 - 2)
                                        LeftRightStitch.PointTypes.RemoveAt(MultiStepHandle1 - 2)


                                    Next
                                End If
                                MyTopForm.InstructionStatusBar.Text = "Select an endpoint to delete"
                                ' An emptied graphic is removed entirely. The exits after
                                ' HandleHit ensure index i is not used again.
                                If ActiveStitchObject.PathPoints.Count = 0 Then
                                    MyGraphicObjects.RemoveAt(i)
                                    MyTopForm.InstructionStatusBar.Text = "No more points left, Graphic deleted"
                                End If
                                UpdateUndoBuffer()
                            Else
                                ' This branch handles an endpoint that does not close a curve
                                ' segment, such as the first point, so only that one point is
                                ' removed.
                                If (ActiveStitchObject.PointTypes.Item(j) = "EndPoint") Then
                                    ActiveStitchObject.PathPoints.RemoveAt(MultiStepHandle1)
                                    ActiveStitchObject.PointTypes.RemoveAt(MultiStepHandle1)
                                    If ActiveStitchObject.TypeOfStichLine = "Satin" And ActiveStitchObject.SatinManual = True Then
                                        For Each LeftRightStitch As GraphicOject In ActiveStitchObject.ChildGraphic

                                            LeftRightStitch.PathPoints.RemoveAt(MultiStepHandle1)
                                            LeftRightStitch.PointTypes.RemoveAt(MultiStepHandle1)

                                        Next
                                    End If
                                    MyTopForm.InstructionStatusBar.Text = "Select an endpoint to delete"
                                    If ActiveStitchObject.PathPoints.Count = 0 Then
                                        MyGraphicObjects.RemoveAt(i)
                                        MyTopForm.InstructionStatusBar.Text = "No more points left, Graphic deleted"
                                    End If
                                    UpdateUndoBuffer()
                                Else
                                    ' Hitting a control point changes nothing and only informs the
                                    ' user. HandleHit is still set, so the search ends here.
                                    MyTopForm.InstructionStatusBar.Text = "Control points cannot be deleted directly choose an endpoint."
                                End If

                            End If
                        Else
                            ' Short paths only allow single-endpoint deletion, and it follows the
                            ' same steps as the branch above.
                            If (ActiveStitchObject.PointTypes.Item(j) = "EndPoint") Then
                                ActiveStitchObject.PathPoints.RemoveAt(MultiStepHandle1)
                                ActiveStitchObject.PointTypes.RemoveAt(MultiStepHandle1)
                                If ActiveStitchObject.TypeOfStichLine = "Satin" And ActiveStitchObject.SatinManual = True Then
                                    For Each LeftRightStitch As GraphicOject In ActiveStitchObject.ChildGraphic

                                        LeftRightStitch.PathPoints.RemoveAt(MultiStepHandle1)
                                        LeftRightStitch.PointTypes.RemoveAt(MultiStepHandle1)

                                    Next
                                End If
                                MyTopForm.InstructionStatusBar.Text = "Select an endpoint to delete"
                                If ActiveStitchObject.PathPoints.Count = 0 Then
                                    MyGraphicObjects.RemoveAt(i)
                                    MyTopForm.InstructionStatusBar.Text = "No more points left, Graphic deleted"
                                End If
                                UpdateUndoBuffer()
                            Else
                                MyTopForm.InstructionStatusBar.Text = "Control points cannot be deleted directly choose an endpoint."
                            End If

                        End If
                        HandleHit = True
                    End If
                    ' Stops scanning the remaining handles once one has been handled, even when
                    ' the hit was a refused control point.
                    If HandleHit Then Exit For
                Next
            End If
            If HandleHit Then Exit For
        Next

    End Sub


End Class
