' Handles selecting, deselecting, hiding and showing canvas objects, snapping the mouse point, and
' asking three dialogs whether a setting is "Auto" or "Manual". Hit tests check CurrentMousePoint
' against each object's MainPath outline, drawn with PathSelectionPen. A hit, or an object picked
' by index, passes its change to every object with the same GroupGUID and sets PathNeedsUpdate,
' then the property grid is refreshed. The snap routines rewrite CurrentMousePoint in screen
' space, mapping each path point as value times CurrentZoomValue plus CanvasStartX or
' CanvasStartY, within a 5-pixel tolerance.
Option Strict On
Option Explicit On

Imports System.Math
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing.Printing

Partial Public Class CanvasControl
    Inherits System.Windows.Forms.UserControl



    ''' <summary>
    ''' Sets EditingSectionOrders on the current document's canvas before the SectionSorting dialog
    ''' opens, and leaves it set afterwards. Yes gives "Auto"; No, Cancel or any other result gives
    ''' "Manual". The sender and e arguments are not read.
    ''' </summary>
    Function EditSectionOrder(ByVal sender As Object, ByVal e As System.EventArgs) As String
        StartUp.MyNewCurrentDocument.MyCanvasControl.EditingSectionOrders = True
        Dim TempString As String

        Select Case SectionSorting.ShowDialog()
            Case DialogResult.Yes
                TempString = "Auto"
            Case DialogResult.No
                TempString = "Manual"
            Case Else
                TempString = "Manual"
        End Select


        Return TempString

    End Function

    ''' <summary>
    ''' Same mapping as EditSectionOrder for LetteringSpacingForm, but it sets no editing flag.
    ''' </summary>
    Function EditTextSpacing(ByVal sender As Object, ByVal e As System.EventArgs) As String
        Dim TempString As String
        Select Case LetteringSpacingForm.ShowDialog()
            Case DialogResult.Yes
                TempString = "Auto"
            Case DialogResult.No
                TempString = "Manual"
            Case Else
                TempString = "Manual"
        End Select
        Return TempString
    End Function

    ''' <summary>
    ''' Sets EditingJumpStitches before EditJumpsForm opens. Only a Yes result returns "Auto".
    ''' </summary>
    Function EditJumpStitches(ByVal sender As Object, ByVal e As System.EventArgs) As String
        StartUp.MyNewCurrentDocument.MyCanvasControl.EditingJumpStitches = True
        Dim TempString As String

        Select Case EditJumpsForm.ShowDialog()
            Case DialogResult.Yes
                TempString = "Auto"
            Case DialogResult.No
                TempString = "Manual"
            Case Else
                TempString = "Manual"
        End Select


        Return TempString

    End Function

    ''' <summary>
    ''' Selects the first object in list order whose outline lies under the mouse, along with its
    ''' whole group. An object with 5000 or more path points can only be hit when CurrentZoomValue
    ''' is below 2. For example, a 6000-point object at zoom 3 is skipped.
    ''' </summary>
    Function SelectItems() As Boolean
        Dim ObjectHit As Boolean = False
        StartUp.MyNewCurrentDocument.PropertyGrid1.ShowCustomProperties = True
        For Each MyGraphicObject As GraphicOject In MyGraphicObjects
            If (MyGraphicObject.PathPoints.Count < 5000 Or CurrentZoomValue < 2) AndAlso MyGraphicObject.MainPath.IsOutlineVisible(CurrentMousePoint, PathSelectionPen) Then
                ObjectHit = True
                MyGraphicObject.Selected = True
                MyGraphicObject.PathNeedsUpdate = True
                ' A GroupGUID other than the default marks a grouped object. The inner loop also
                ' matches the hit object itself.
                If MyGraphicObject.GroupGUID <> Nothing Then
                    For Each MyGraphicObject1 As GraphicOject In MyGraphicObjects
                        If MyGraphicObject1.GroupGUID = MyGraphicObject.GroupGUID Then
                            MyGraphicObject1.Selected = True
                            MyGraphicObject1.PathNeedsUpdate = True
                        End If
                    Next
                End If

                ' Stops after the first hit, so objects that overlap it further down the list are
                ' not selected.
                Exit For
            End If
        Next
        ' Runs whether or not anything was hit.
        UpdatePropertyGrid()
        Return ObjectHit
    End Function

    ''' <summary>
    ''' Selects by position with no hit test. An index out of range throws, the exception is
    ''' swallowed, and the method returns False.
    ''' </summary>
    Function SelectItems(ByVal ItemNumber As Integer) As Boolean
        Dim ReturnValue As Boolean = False
        Try
            StartUp.MyNewCurrentDocument.PropertyGrid1.ShowCustomProperties = True
            Dim MyGraphicObject As GraphicOject = MyGraphicObjects(ItemNumber)
            MyGraphicObject.Selected = True
            MyGraphicObject.PathNeedsUpdate = True
            If MyGraphicObject.GroupGUID <> Nothing Then
                For Each MyGraphicObject1 As GraphicOject In MyGraphicObjects
                    If MyGraphicObject1.GroupGUID = MyGraphicObject.GroupGUID Then
                        MyGraphicObject1.Selected = True
                        MyGraphicObject1.PathNeedsUpdate = True
                    End If
                Next
            End If

            UpdatePropertyGrid()
            ReturnValue = True
        Catch ex As Exception
        End Try

        Return ReturnValue
    End Function

    ''' <summary>
    ''' Hiding also deselects the object and its group. ReturnValue is set before
    ''' UpdatePropertyGrid, so a failure in that call still returns True.
    ''' </summary>
    Function HideItems(ByVal ItemNumber As Integer) As Boolean
        Dim ReturnValue As Boolean = False
        Try
            StartUp.MyNewCurrentDocument.PropertyGrid1.ShowCustomProperties = True
            Dim MyGraphicObject As GraphicOject = MyGraphicObjects(ItemNumber)
            MyGraphicObject.Hide = True
            MyGraphicObject.Selected = False
            MyGraphicObject.PathNeedsUpdate = True
            If MyGraphicObject.GroupGUID <> Nothing Then
                For Each MyGraphicObject1 As GraphicOject In MyGraphicObjects
                    If MyGraphicObject1.GroupGUID = MyGraphicObject.GroupGUID Then
                        MyGraphicObject1.Hide = True
                        MyGraphicObject1.Selected = False
                        MyGraphicObject1.PathNeedsUpdate = True
                    End If
                Next
            End If


            ReturnValue = True
            UpdatePropertyGrid()
        Catch ex As Exception
        End Try

        Return ReturnValue
    End Function

    ''' <summary>
    ''' Mirrors the hit-test SelectItems but clears Selected. If an exception occurs, the method
    ''' returns whatever ObjectHit held when it was thrown.
    ''' </summary>
    Function UnSelectItems() As Boolean
        Dim ObjectHit As Boolean = False
        Try
            StartUp.MyNewCurrentDocument.PropertyGrid1.ShowCustomProperties = True
            For Each MyGraphicObject As GraphicOject In MyGraphicObjects
                If (MyGraphicObject.PathPoints.Count < 5000 Or CurrentZoomValue < 2) AndAlso MyGraphicObject.MainPath.IsOutlineVisible(CurrentMousePoint, PathSelectionPen) Then
                    ObjectHit = True
                    MyGraphicObject.Selected = False
                    MyGraphicObject.PathNeedsUpdate = True
                    If MyGraphicObject.GroupGUID <> Nothing Then
                        For Each MyGraphicObject1 As GraphicOject In MyGraphicObjects
                            If MyGraphicObject1.GroupGUID = MyGraphicObject.GroupGUID Then
                                MyGraphicObject1.Selected = False
                                MyGraphicObject1.PathNeedsUpdate = True
                            End If
                        Next
                    End If

                    Exit For
                End If
            Next
            UpdatePropertyGrid()
        Catch ex As Exception
        End Try

        Return ObjectHit
    End Function

    ''' <summary>
    ''' Index-based deselect of the object and its group. It returns False only when an exception
    ''' occurs.
    ''' </summary>
    Function UnSelectItems(ByVal ItemNumber As Integer) As Boolean
        Dim ReturnValue As Boolean = False
        Try
            StartUp.MyNewCurrentDocument.PropertyGrid1.ShowCustomProperties = True
            Dim MyGraphicObject As GraphicOject = MyGraphicObjects(ItemNumber)
            MyGraphicObject.Selected = False
            MyGraphicObject.PathNeedsUpdate = True
            If MyGraphicObject.GroupGUID <> Nothing Then
                For Each MyGraphicObject1 As GraphicOject In MyGraphicObjects
                    If MyGraphicObject1.GroupGUID = MyGraphicObject.GroupGUID Then
                        MyGraphicObject1.Selected = False
                        MyGraphicObject1.PathNeedsUpdate = True
                    End If
                Next
            End If

            UpdatePropertyGrid()
            ReturnValue = True
        Catch ex As Exception
        End Try

        Return ReturnValue
    End Function

    ''' <summary>
    ''' Clears Hide on the object and its group, but does not restore their Selected state.
    ''' </summary>
    Function UnHideItems(ByVal ItemNumber As Integer) As Boolean
        Dim ReturnValue As Boolean = False
        Try
            StartUp.MyNewCurrentDocument.PropertyGrid1.ShowCustomProperties = True
            Dim MyGraphicObject As GraphicOject = MyGraphicObjects(ItemNumber)
            MyGraphicObject.Hide = False
            MyGraphicObject.PathNeedsUpdate = True
            If MyGraphicObject.GroupGUID <> Nothing Then
                For Each MyGraphicObject1 As GraphicOject In MyGraphicObjects
                    If MyGraphicObject1.GroupGUID = MyGraphicObject.GroupGUID Then
                        MyGraphicObject1.Hide = False
                        MyGraphicObject1.PathNeedsUpdate = True
                    End If
                Next
            End If

            UpdatePropertyGrid()
            ReturnValue = True
        Catch ex As Exception
        End Try

        Return ReturnValue
    End Function

    ''' <summary>
    ''' Locks the mouse to whichever axis moved more since LastClickMousePoint, then snaps the free
    ''' coordinate to a point of MyCurrentGraphObject. Example: last click (100,100), mouse
    ''' (140,108). dx 40 is greater than dy 8, so Y is locked to 100. With zoom 5 and CanvasStartX
    ''' 2, a path X of 27 maps to 137. Since |140−137| = 3 &lt; 5, X becomes 137.
    ''' </summary>
    Sub SnapToPoints()
        Dim PointToAlignTo As New PointF(0, 0)
        Dim SnappedPoint As PointF = CurrentMousePoint
        ' When dx equals dy, the Else branch runs and X is locked instead.
        If Abs(CurrentMousePoint.X - LastClickMousePoint.X) > Abs(CurrentMousePoint.Y - LastClickMousePoint.Y) Then
            SnappedPoint.Y = LastClickMousePoint.Y
            ' Takes the first point within tolerance in path order, not the nearest one.
            For i As Integer = 0 To MyCurrentGraphObject.PathPoints.Count - 1
                PointToAlignTo.X = MyCurrentGraphObject.PathPoints(i).X * CurrentZoomValue + CanvasStartX
                If Abs(CurrentMousePoint.X - PointToAlignTo.X) < 5 Then
                    SnappedPoint.X = PointToAlignTo.X
                    Exit For
                End If
            Next
        Else
            SnappedPoint.X = LastClickMousePoint.X
            For i As Integer = 0 To MyCurrentGraphObject.PathPoints.Count - 1
                PointToAlignTo.Y = MyCurrentGraphObject.PathPoints(i).Y * CurrentZoomValue + CanvasStartY
                If Abs(CurrentMousePoint.Y - PointToAlignTo.Y) < 5 Then
                    SnappedPoint.Y = PointToAlignTo.Y
                    Exit For
                End If
            Next
        End If
        CurrentMousePoint = SnappedPoint
    End Sub


    ''' <summary>
    ''' Snaps each axis on its own to end points of any object. FoundX and FoundY are reset here so
    ''' callers can tell whether a match was made during this call.
    ''' </summary>
    Sub SnapToEndPoints()
        Dim SnappedPoint As PointF = CurrentMousePoint

        FoundX = False
        FoundY = False
        ' While creating, the object being built is checked first with CurveIndex -1, and only if
        ' it already has points. MultiStepHandle1 is overwritten with its point count here, and
        ' FindMatchesToTheseGraphicPoints reads that value.
        If CurrentMode = "Creating" Then
            MultiStepHandle1 = MyCurrentGraphObject.PathPoints.Count
            If MultiStepHandle1 <> 0 Then
                FindMatchesToTheseGraphicPoints(MyCurrentGraphObject, -1, SnappedPoint)
            End If
        End If


        ' No early exit, so a later match overwrites an earlier one on the same axis. The last
        ' matching end point in scan order wins.
        For j As Integer = 0 To MyGraphicObjects.Count - 1

            FindMatchesToTheseGraphicPoints(MyGraphicObjects(j), j, SnappedPoint)

        Next

        ' Both axes are applied together only after every object has been scanned.
        CurrentMousePoint = SnappedPoint

    End Sub

    ''' <summary>
    ''' Tests only points typed "EndPoint". Tolerance is always measured from CurrentMousePoint, not
    ''' from the partly snapped NewCurrentPoint, so the X and Y matches may come from different
    ''' points. NewCurrentPoint is ByRef, so matches write straight into the caller's SnappedPoint.
    ''' </summary>
    Sub FindMatchesToTheseGraphicPoints(ByRef MyGraphicObject As GraphicOject, CurveIndex As Integer, ByRef NewCurrentPoint As PointF)
        Dim PointToAlignTo As New PointF(0, 0)
        For i As Integer = 0 To MyGraphicObject.PathPoints.Count - 1
            If MyGraphicObject.PointTypes(i) = "EndPoint" Then
                PointToAlignTo.X = MyGraphicObject.PathPoints(i).X * CurrentZoomValue + CanvasStartX
                ' The point at index MultiStepHandle1 on curve MultiStepParentCurve1 is excluded
                ' as a target.
                If Abs(CurrentMousePoint.X - PointToAlignTo.X) < 5 AndAlso Not (MultiStepHandle1 = i And MultiStepParentCurve1 = CurveIndex) Then
                    NewCurrentPoint.X = PointToAlignTo.X
                    ' Records the full screen position of the matched end point, both coordinates,
                    ' for the X axis.
                    SnapToPointX = New PointF(MyGraphicObject.PathPoints(i).X * CurrentZoomValue + CanvasStartX, MyGraphicObject.PathPoints(i).Y * CurrentZoomValue + CanvasStartY)
                    FoundX = True
                End If
                PointToAlignTo.Y = MyGraphicObject.PathPoints(i).Y * CurrentZoomValue + CanvasStartY
                If Abs(CurrentMousePoint.Y - PointToAlignTo.Y) < 5 AndAlso Not (MultiStepHandle1 = i And MultiStepParentCurve1 = CurveIndex) Then
                    NewCurrentPoint.Y = PointToAlignTo.Y
                    ' Same as SnapToPointX, but for the point matched on Y.
                    SnapToPointY = New PointF(MyGraphicObject.PathPoints(i).X * CurrentZoomValue + CanvasStartX, MyGraphicObject.PathPoints(i).Y * CurrentZoomValue + CanvasStartY)
                    FoundY = True
                End If
            End If
        Next
    End Sub

End Class
