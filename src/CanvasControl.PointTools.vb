Imports System.Drawing.Drawing2D

''' <summary>
''' The point and path tools: the clicks of the modes set by the Points and Add/Delete menus act
''' here. A pick is a handle of a selected object that is not a construction line; every finished
''' change records one undo step and MultiStepIndex goes back to 0.
''' </summary>
Partial Public Class CanvasControl
    Inherits UserControl

#Region "Picking"

    ''' <summary>
    ''' IsOverWhichCurveAndHandle limited to the objects the tools may change.
    ''' </summary>
    Private Function PickHandle(ByRef Curve As Integer, ByRef ChildCurve As Integer, ByRef Handle As Integer, ByRef IsChild As Boolean) As Boolean
        If Not IsOverWhichCurveAndHandle(Me, Curve, ChildCurve, Handle, IsChild) Then Return False
        Return MyGraphicObjects(Curve).Selected And Not MyGraphicObjects(Curve).ConstructionLine
    End Function

    ''' <summary>
    ''' The first selected, non-construction object whose outline is under the mouse, or -1.
    ''' </summary>
    Private Function PickCurve() As Integer
        For i = 0 To MyGraphicObjects.Count - 1
            With MyGraphicObjects(i)
                If .Selected And Not .ConstructionLine AndAlso .MainPath.IsOutlineVisible(CurrentMousePoint, PathSelectionPen) Then Return i
            End With
        Next
        Return -1
    End Function

    ''' <summary>
    ''' The point list a pick refers to: the object's own, or its child's.
    ''' </summary>
    Private Function PickedPoints(Curve As Integer, ChildCurve As Integer, IsChild As Boolean) As List(Of PointF)
        If IsChild Then Return MyGraphicObjects(Curve).ChildGraphic(ChildCurve).PathPoints
        Return MyGraphicObjects(Curve).PathPoints
    End Function

    ''' <summary>
    ''' The object and, for a manual satin, its rails, which stay point for point with it.
    ''' </summary>
    Private Function WithRails(Graphic As GraphicOject) As List(Of GraphicOject)
        Dim Paths As New List(Of GraphicOject) From {Graphic}
        If Graphic.TypeOfStichLine = "Satin" And Graphic.SatinManual Then Paths.AddRange(Graphic.ChildGraphic)
        Return Paths
    End Function

#End Region

#Region "Edit Points"

    ''' <summary>
    ''' Grabs the handle under the mouse. A second grab of the same path point of a manual satin
    ''' keeps the list chosen in the right-click menu (path, inside or outside satin point).
    ''' </summary>
    Private Sub StartPointDrag()
        Dim Curve, ChildCurve, Handle As Integer, IsChild As Boolean
        PointSelected = PickHandle(Curve, ChildCurve, Handle, IsChild)
        If Not PointSelected Then Exit Sub
        Dim KeepChoice As Boolean = MultiStepIsChild1 And Not IsChild And Curve = MultiStepParentCurve1 And Handle = MultiStepHandle1 And MyGraphicObjects(Curve).SatinManual
        If Not KeepChoice Then
            MultiStepIsChild1 = IsChild
            MultiStepChildCurve1 = ChildCurve
        End If
        MultiStepParentCurve1 = Curve
        MultiStepHandle1 = Handle
        LastHandlePoint = PickedPoints(Curve, MultiStepChildCurve1, MultiStepIsChild1)(Handle)
        MoveActivated = True
    End Sub

    ''' <summary>
    ''' Moves the grabbed point to the mouse. An end point carries its neighbouring control points,
    ''' and a manual satin's path point its rail points, by the same travel.
    ''' </summary>
    Private Sub DragPoint()
        Dim P As PointF = ClickPoint()
        Dim Graphic As GraphicOject = MyGraphicObjects(MultiStepParentCurve1)
        Dim DX As Single = P.X - LastHandlePoint.X
        Dim DY As Single = P.Y - LastHandlePoint.Y
        If MultiStepIsChild1 Then
            MovePointWithControls(Graphic.ChildGraphic(MultiStepChildCurve1), MultiStepHandle1, DX, DY)
        Else
            For Each Path As GraphicOject In WithRails(Graphic)
                MovePointWithControls(Path, MultiStepHandle1, DX, DY)
            Next
        End If
        LastHandlePoint = P
        Graphic.PathNeedsUpdate = True
    End Sub

    Private Sub MovePointWithControls(Graphic As GraphicOject, Handle As Integer, DX As Single, DY As Single)
        For i = Math.Max(Handle - 1, 0) To Math.Min(Handle + 1, Graphic.PathPoints.Count - 1)
            If i = Handle OrElse (Graphic.PointTypes(Handle) = "EndPoint" And Graphic.PointTypes(i) = "ControlPoint") Then
                Graphic.PathPoints(i) = New PointF(Graphic.PathPoints(i).X + DX, Graphic.PathPoints(i).Y + DY)
            End If
        Next
    End Sub

#End Region

#Region "Align, Mirror and Space Points"

    ''' <summary>
    ''' Two picks: the first point, then the reference point. Align Point in X/Y/XY and Mirror Point
    ''' change the first; Make Points Horizontal/Vertical change the second.
    ''' </summary>
    Private Sub PickPointPair()
        Dim Curve, ChildCurve, Handle As Integer, IsChild As Boolean
        If Not PickHandle(Curve, ChildCurve, Handle, IsChild) Then Exit Sub
        If MultiStepIndex = 0 Then
            MultiStepParentCurve1 = Curve
            MultiStepChildCurve1 = ChildCurve
            MultiStepHandle1 = Handle
            MultiStepIsChild1 = IsChild
            MultiStepIndex = 1
            StartUp.MyTopForm.InstructionStatusBar.Text = PointPairStepText(True)
            RedrawJustObjects()
            Exit Sub
        End If
        MultiStepIndex = 0
        Dim First As List(Of PointF) = PickedPoints(MultiStepParentCurve1, MultiStepChildCurve1, MultiStepIsChild1)
        Dim Second As List(Of PointF) = PickedPoints(Curve, ChildCurve, IsChild)
        Dim P1 As PointF = First(MultiStepHandle1)
        Dim P2 As PointF = Second(Handle)
        Select Case CurrentMode
            Case "AlignPointInX" : First(MultiStepHandle1) = New PointF(P2.X, P1.Y)
            Case "AlignPointInY" : First(MultiStepHandle1) = New PointF(P1.X, P2.Y)
            Case "AlignPointInXY" : First(MultiStepHandle1) = P2
            ' The single-point form of MirrorCurve's reflection: 2 * line - point.
            Case "MirrorPointInX" : First(MultiStepHandle1) = New PointF(2 * P2.X - P1.X, P1.Y)
            Case "MirrorPointInY" : First(MultiStepHandle1) = New PointF(P1.X, 2 * P2.Y - P1.Y)
            Case "AlignPointHorizontally" : Second(Handle) = New PointF(P2.X, P1.Y)
            Case "AlignPointVertically" : Second(Handle) = New PointF(P1.X, P2.Y)
        End Select
        StartUp.MyTopForm.InstructionStatusBar.Text = PointPairStepText(False)
        UpdateUndoBuffer()
    End Sub

    Private Function PointPairStepText(SecondPick As Boolean) As String
        Select Case CurrentMode
            Case "AlignPointInX" : Return If(SecondPick, My.Resources.AlignPointInXStep2, My.Resources.AlignPointInXStep1)
            Case "AlignPointInY" : Return If(SecondPick, My.Resources.AlignPointInYStep2, My.Resources.AlignPointInYStep1)
            Case "AlignPointInXY" : Return If(SecondPick, My.Resources.AlignPointInXYStep2, My.Resources.AlignPointInXYStep1)
            Case "MirrorPointInX" : Return If(SecondPick, My.Resources.MirrorPointInXStep2, My.Resources.MirrorPointInXStep1)
            Case "MirrorPointInY" : Return If(SecondPick, My.Resources.MirrorPointInYStep2, My.Resources.MirrorPointInYStep1)
            Case "AlignPointHorizontally" : Return If(SecondPick, My.Resources.AlignPointHorizontallyStep2, My.Resources.AlignPointHorizontallyStep1)
            Case Else : Return If(SecondPick, My.Resources.AlignPointVerticallyStep2, My.Resources.AlignPointVerticallyStep1)
        End Select
    End Function

    ''' <summary>
    ''' The picked point moves to the grid point nearest the mouse.
    ''' </summary>
    Private Sub AlignPointToGrid()
        Dim Curve, ChildCurve, Handle As Integer, IsChild As Boolean
        If Not PickHandle(Curve, ChildCurve, Handle, IsChild) Then Exit Sub
        PickedPoints(Curve, ChildCurve, IsChild)(Handle) = CurrentSnapToGridTransformedMousePoint
        UpdateUndoBuffer()
    End Sub

    ''' <summary>
    ''' Each click adds the picked handle to MultiPointIndexes, in the shape SpaceCurvesEqually reads.
    ''' </summary>
    Private Sub AddPointToSpace()
        Dim Curve, ChildCurve, Handle As Integer, IsChild As Boolean
        If Not PickHandle(Curve, ChildCurve, Handle, IsChild) Then Exit Sub
        MultiPointIndexes.Add(New MultiPointsClass With {.Handle = Handle, .ParentCurve = Curve, .ChildCurve = ChildCurve,
                                                         .MultiStepIsChild = IsChild, .MultiStepGroupID = MyGraphicObjects(Curve).GroupGUID})
        MultiStepIndex += 1
        RedrawJustObjects()
    End Sub

    ''' <summary>
    ''' The right click of the space-points modes: the picked points, in pick order, are spaced by
    ''' EvenlySpacePoints (the first and last stay) and written back. Fewer than three change nothing.
    ''' </summary>
    Public Sub SpacePickedPoints()
        Try
            If MultiPointIndexes.Count < 3 Then Exit Sub
            Dim Points As New List(Of PointF)
            For Each Item As MultiPointsClass In MultiPointIndexes
                Points.Add(PickedPoints(Item.ParentCurve, Item.ChildCurve, Item.MultiStepIsChild)(Item.Handle))
            Next
            Select Case CurrentMode
                Case "SpacePointsEquallyVertically" : EvenlySpacePoints(Points, "Vertical")
                Case "SpacePointsEquallyHorizontally" : EvenlySpacePoints(Points, "Horizontal")
                Case Else : EvenlySpacePoints(Points, "All")
            End Select
            For i = 0 To MultiPointIndexes.Count - 1
                With MultiPointIndexes(i)
                    PickedPoints(.ParentCurve, .ChildCurve, .MultiStepIsChild)(.Handle) = Points(i)
                End With
            Next
            MultiPointIndexes.Clear()
            MultiStepIndex = 0
            UpdateUndoBuffer()
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "Insert, Reverse, Split and Join"

    ''' <summary>
    ''' Insert Line/Curve Before and Add Line/Curve After: on a picked end point, a segment is put in
    ''' on that side, ending (before) or starting (after) at the point, in the object and a manual
    ''' satin's rails alike.
    ''' </summary>
    Private Sub InsertSegmentAtClick()
        Dim Curve, ChildCurve, Handle As Integer, IsChild As Boolean
        If Not PickHandle(Curve, ChildCurve, Handle, IsChild) OrElse IsChild Then Exit Sub
        If MyGraphicObjects(Curve).PointTypes(Handle) <> "EndPoint" Then Exit Sub
        For Each Path As GraphicOject In WithRails(MyGraphicObjects(Curve))
            InsertSegment(Path, Handle, CurrentMode.EndsWith("After"), CurrentMode.Contains("Curve"))
        Next
        UpdateUndoBuffer()
    End Sub

    ''' <summary>
    ''' The new end point goes halfway to the neighbouring end point on that side (past an open end,
    ''' the other side's segment mirrored); a curve's control points lie on the straight span.
    ''' Before: E, C, C at the point's index. After: C, C, E after it.
    ''' </summary>
    Private Sub InsertSegment(Graphic As GraphicOject, Handle As Integer, After As Boolean, IsCurve As Boolean)
        Dim A As PointF = Graphic.PathPoints(Handle)
        Dim Side As Integer = NeighbourEndPoint(Graphic, Handle, If(After, 1, -1))
        Dim Other As Integer = NeighbourEndPoint(Graphic, Handle, If(After, -1, 1))
        Dim B As PointF = A
        If Side >= 0 Then
            B = Graphic.PathPoints(Side)
        ElseIf Other >= 0 Then
            B = New PointF(2 * A.X - Graphic.PathPoints(Other).X, 2 * A.Y - Graphic.PathPoints(Other).Y)
        End If
        Dim M As PointF = Lerp(A, B, 0.5)
        If Not IsCurve Then
            InsertPoints(Graphic, If(After, Handle + 1, Handle), {M}, {"EndPoint"})
        ElseIf After Then
            InsertPoints(Graphic, Handle + 1, {Lerp(A, M, 1 / 3), Lerp(A, M, 2 / 3), M}, {"ControlPoint", "ControlPoint", "EndPoint"})
        Else
            InsertPoints(Graphic, Handle, {M, Lerp(M, A, 1 / 3), Lerp(M, A, 2 / 3)}, {"EndPoint", "ControlPoint", "ControlPoint"})
        End If
    End Sub

    Private Function NeighbourEndPoint(Graphic As GraphicOject, Handle As Integer, Direction As Integer) As Integer
        Dim i As Integer = Handle + Direction
        Do While i >= 0 And i < Graphic.PointTypes.Count
            If Graphic.PointTypes(i) = "EndPoint" Then Return i
            i += Direction
        Loop
        Return -1
    End Function

    ''' <summary>
    ''' Inserts points with their types and fresh NodeSnaps entries, so the three lists keep step.
    ''' </summary>
    Private Sub InsertPoints(Graphic As GraphicOject, Index As Integer, Points As PointF(), Types As String())
        Graphic.PathPoints.InsertRange(Index, Points)
        Graphic.PointTypes.InsertRange(Index, Types)
        If Graphic.NodeSnaps.Count >= Index Then Graphic.NodeSnaps.InsertRange(Index, Types.Select(Function(T) New NodeSnapsClass))
    End Sub

    Private Function Lerp(A As PointF, B As PointF, T As Single) As PointF
        Return New PointF(A.X + T * (B.X - A.X), A.Y + T * (B.Y - A.Y))
    End Function

    ''' <summary>
    ''' Add End Points To Curve: on a click on a selected curve, an end point is added where the
    ''' click is, or at the percentage typed in AddEndPointsTextBox of the curve's length, splitting
    ''' the line or Bézier segment there (in a manual satin's rails at the same place).
    ''' </summary>
    Private Sub AddEndPointOnCurve()
        Dim Curve As Integer = PickCurve()
        If Curve < 0 Then Exit Sub
        Dim Graphic As GraphicOject = MyGraphicObjects(Curve)
        Dim Flat As New List(Of PointF), Segments As New List(Of Integer), Ts As New List(Of Single)
        SamplePath(Graphic, Flat, Segments, Ts)
        If Flat.Count = 0 Then Exit Sub
        Dim Index As Integer, T As Single
        If CurrentMode = "PickAPointOnCurve" Then
            Dim Nearest As Single = Single.MaxValue
            For i = 0 To Flat.Count - 1
                Dim D As Single = (Flat(i).X - CurrentTransformedMousePoint.X) ^ 2 + (Flat(i).Y - CurrentTransformedMousePoint.Y) ^ 2
                If D < Nearest Then Nearest = D : Index = i
            Next
            T = Ts(Index)
        Else
            Dim Length As Single = 0
            For i = 1 To Flat.Count - 1
                Length += CSng(Math.Sqrt((Flat(i).X - Flat(i - 1).X) ^ 2 + (Flat(i).Y - Flat(i - 1).Y) ^ 2))
            Next
            Dim Target As Single = Length * CSng(Val(StartUp.MyTopForm.AddEndPointsTextBox.Text)) / 100
            Dim Ratio As Single, Found As New PointF
            ' The pieces between two segments have no length, so ReturnPoint never stops on them.
            If Not ReturnPoint(Target, Flat, Found, Index, Ratio) Then Exit Sub
            T = Ts(Index) + Ratio * (Ts(Index + 1) - Ts(Index))
        End If
        ' On an end point there is nothing to split.
        If T <= 0 Or T >= 1 Then Exit Sub
        For Each Path As GraphicOject In WithRails(Graphic)
            SplitSegment(Path, Segments(Index), T)
        Next
        UpdateUndoBuffer()
    End Sub

    ''' <summary>
    ''' Points along each segment of the object as CreatePaths builds them, with the index of the
    ''' segment's first end point and the parameter of each point.
    ''' </summary>
    Private Sub SamplePath(Graphic As GraphicOject, Flat As List(Of PointF), Segments As List(Of Integer), Ts As List(Of Single))
        Const Steps As Integer = 200
        Dim p As Integer = 0
        Do While p < Graphic.PathPoints.Count - 1
            Dim IsCurve As Boolean = Graphic.PointTypes(p + 1) = "ControlPoint"
            If IsCurve And p + 3 >= Graphic.PathPoints.Count Then Exit Do
            For s = 0 To Steps
                Flat.Add(SegmentPoint(Graphic.PathPoints, p, IsCurve, CSng(s / Steps)))
                Segments.Add(p)
                Ts.Add(CSng(s / Steps))
            Next
            p += If(IsCurve, 3, 1)
        Loop
    End Sub

    Private Function SegmentPoint(Points As List(Of PointF), p As Integer, IsCurve As Boolean, T As Single) As PointF
        If Not IsCurve Then Return Lerp(Points(p), Points(p + 1), T)
        Dim A As PointF = Lerp(Points(p), Points(p + 1), T), B As PointF = Lerp(Points(p + 1), Points(p + 2), T), C As PointF = Lerp(Points(p + 2), Points(p + 3), T)
        Return Lerp(Lerp(A, B, T), Lerp(B, C, T), T)
    End Function

    ''' <summary>
    ''' Splits the segment starting at end point p at parameter T: a line gets an end point, a
    ''' Bézier is cut in two by de Casteljau, so its shape stays.
    ''' </summary>
    Private Sub SplitSegment(Graphic As GraphicOject, p As Integer, T As Single)
        Dim Pts As List(Of PointF) = Graphic.PathPoints
        If Graphic.PointTypes(p + 1) <> "ControlPoint" Then
            InsertPoints(Graphic, p + 1, {Lerp(Pts(p), Pts(p + 1), T)}, {"EndPoint"})
            Exit Sub
        End If
        Dim A As PointF = Lerp(Pts(p), Pts(p + 1), T), B As PointF = Lerp(Pts(p + 1), Pts(p + 2), T), C As PointF = Lerp(Pts(p + 2), Pts(p + 3), T)
        Dim D As PointF = Lerp(A, B, T), E As PointF = Lerp(B, C, T)
        Pts(p + 1) = A
        Pts(p + 2) = D
        InsertPoints(Graphic, p + 3, {Lerp(D, E, T), E, C}, {"EndPoint", "ControlPoint", "ControlPoint"})
    End Sub

    ''' <summary>
    ''' Reverse Point Order on the canvas: a click on the object, or on a handle of it.
    ''' </summary>
    Private Sub ReverseAtClick()
        Dim Curve, ChildCurve, Handle As Integer, IsChild As Boolean
        If Not PickHandle(Curve, ChildCurve, Handle, IsChild) Then Curve = PickCurve()
        If Curve >= 0 Then ReversePointOrder(Curve)
    End Sub

    ''' <summary>
    ''' Reverses PathPoints, PointTypes and NodeSnaps of the object and of a manual satin's rails.
    ''' Also reached from the thumbnail grid.
    ''' </summary>
    Public Sub ReversePointOrder(Index As Integer)
        For Each Path As GraphicOject In WithRails(MyGraphicObjects(Index))
            Path.PathPoints.Reverse()
            Path.PointTypes.Reverse()
            Path.NodeSnaps.Reverse()
        Next
        UpdateUndoBuffer()
    End Sub

    ''' <summary>
    ''' Split Curves: a click on an interior end point splits the object there. The original keeps
    ''' the points up to it; a new object with the same parameters, inserted after it, takes the
    ''' points from it on (a manual satin's rails alike).
    ''' </summary>
    Private Sub SplitAtClick()
        Dim Curve, ChildCurve, Handle As Integer, IsChild As Boolean
        If Not PickHandle(Curve, ChildCurve, Handle, IsChild) OrElse IsChild Then Exit Sub
        Dim Graphic As GraphicOject = MyGraphicObjects(Curve)
        If Handle = 0 Or Handle = Graphic.PathPoints.Count - 1 Or Graphic.PointTypes(Handle) <> "EndPoint" Then Exit Sub
        Dim NewGraphic As New GraphicOject
        NewGraphic.InitializeComponents()
        NewGraphic.SetToDefaults()
        CopyAllParameters(Graphic, NewGraphic)
        NewGraphic.Selected = True
        For Each Path As GraphicOject In WithRails(Graphic)
            Dim Part As GraphicOject = NewGraphic
            If Path IsNot Graphic Then
                Part = New GraphicOject
                Part.InitializeComponents()
                Part.SetToDefaults()
                NewGraphic.ChildGraphic.Add(Part)
            End If
            Part.PathPoints = SplitOff(Path.PathPoints, Handle)
            Part.PointTypes = SplitOff(Path.PointTypes, Handle)
            Part.NodeSnaps = SplitOff(Path.NodeSnaps, Handle)
        Next
        MyGraphicObjects.Insert(Curve + 1, NewGraphic)
        UpdateUndoBuffer()
    End Sub

    ''' <summary>
    ''' Returns the items from Index on and keeps the list up to Index, so both share that item.
    ''' </summary>
    Private Function SplitOff(Of T)(Items As List(Of T), Index As Integer) As List(Of T)
        If Index >= Items.Count Then Return New List(Of T)
        Dim Tail As List(Of T) = Items.GetRange(Index, Items.Count - Index)
        Items.RemoveRange(Index + 1, Items.Count - Index - 1)
        Return Tail
    End Function

    ''' <summary>
    ''' Join Curves on the canvas: a click on the first object (or a handle of it), then on the second.
    ''' </summary>
    Private Sub JoinAtClick()
        Dim Curve, ChildCurve, Handle As Integer, IsChild As Boolean
        If Not PickHandle(Curve, ChildCurve, Handle, IsChild) Then Curve = PickCurve()
        If Curve < 0 Then Exit Sub
        If MultiStepIndex = 0 Then
            MultiStepParentCurve1 = Curve
            MultiStepIndex = 1
            StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.JoinCurvesStep2
            RedrawJustObjects()
        Else
            MultiStepParentCurve2 = Curve
            StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.JoinCurvesStep1
            JoinTheseTwoCurves(MultiStepParentCurve1, MultiStepParentCurve2)
        End If
    End Sub

    ''' <summary>
    ''' Appends the second object's points, types and NodeSnaps to the first (a manual satin's rails
    ''' take the second's rails, or its path when it has none), then removes the second. Also
    ''' reached from the thumbnail grid, so it resets MultiStepIndex itself.
    ''' </summary>
    Public Sub JoinTheseTwoCurves(First As Integer, Second As Integer)
        MultiStepIndex = 0
        If First = Second Then Exit Sub
        Dim Targets As List(Of GraphicOject) = WithRails(MyGraphicObjects(First))
        Dim Sources As List(Of GraphicOject) = WithRails(MyGraphicObjects(Second))
        For i = 0 To Targets.Count - 1
            Dim Source As GraphicOject = Sources(If(i < Sources.Count, i, 0))
            Targets(i).PathPoints.AddRange(Source.PathPoints)
            Targets(i).PointTypes.AddRange(Source.PointTypes)
            Targets(i).NodeSnaps.AddRange(Source.NodeSnaps)
        Next
        MyGraphicObjects.RemoveAt(Second)
        UpdateUndoBuffer()
    End Sub

#End Region

End Class
