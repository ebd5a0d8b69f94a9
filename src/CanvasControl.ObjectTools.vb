Imports System.Drawing.Drawing2D

''' <summary>
''' The curve and object tools the mouse drives: rotate, scale, mirror about two points,
''' offset curve and the picks of Space Curves Equally. Each finished change records one undo step
''' and acts on the selected, non-construction objects with their children and jump anchors.
''' </summary>
Partial Public Class CanvasControl

    ''' <summary>
    ''' Bounding box, in design units, of the path points of the selected non-construction objects.
    ''' </summary>
    Public Sub GetMaxRectangle(ByRef MyMaxRec As RectangleF)
        MyMaxRec = BoundsOf(MyGraphicObjects.Where(Function(Graphic) Graphic.Selected And Not Graphic.ConstructionLine))
    End Sub

    ''' <summary>
    ''' Bounding box, in design units, of the path points of the copied objects.
    ''' </summary>
    Public Sub GetCopyPasteGraphicMaxRectangle(ByRef MyMaxRec As RectangleF)
        MyMaxRec = BoundsOf(StartUp.MyTopForm.MyCutCopyPasteGraphic)
    End Sub

    Private Function BoundsOf(Objects As IEnumerable(Of GraphicOject)) As RectangleF
        Dim Points = Objects.SelectMany(Function(Graphic) Graphic.PathPoints).ToList
        If Points.Count = 0 Then Return RectangleF.Empty
        Return RectangleF.FromLTRB(Points.Min(Function(P) P.X), Points.Min(Function(P) P.Y), Points.Max(Function(P) P.X), Points.Max(Function(P) P.Y))
    End Function

    ''' <summary>
    ''' Applies the matrix to the path points and jump anchors of the selected non-construction
    ''' objects and to their children's path points. A Fill's stitch angle turns by FillTurn, the
    ''' other way round from the matrix angle, as the circular pattern turns it.
    ''' </summary>
    Private Sub TransformSelectedObjects(MyMatrix As Matrix, Optional FillTurn As Single = 0)
        For Each Graphic As GraphicOject In MyGraphicObjects
            If Graphic.Selected And Not Graphic.ConstructionLine Then
                Graphic.PathPoints = TransformedPoints(Graphic.PathPoints, MyMatrix)
                Graphic.JumpAnchorPoints = TransformedPoints(Graphic.JumpAnchorPoints, MyMatrix)
                For Each Child As GraphicOject In Graphic.ChildGraphic
                    Child.PathPoints = TransformedPoints(Child.PathPoints, MyMatrix)
                Next
                If Graphic.TypeOfStichLine = "Fill" Then
                    Graphic.Angle -= FillTurn
                    If Graphic.Angle >= 360 Then Graphic.Angle -= 360
                    If Graphic.Angle < 0 Then Graphic.Angle += 360
                End If
                Graphic.PathNeedsUpdate = True
            End If
        Next
    End Sub

    Private Function TransformedPoints(Points As List(Of PointF), MyMatrix As Matrix) As List(Of PointF)
        Dim MyPoints() As PointF = Points.ToArray
        If MyPoints.Length > 0 Then MyMatrix.TransformPoints(MyPoints)
        Return MyPoints.ToList
    End Function

    ''' <summary>
    ''' Turns the selection by Angle degrees (Matrix.RotateAt's sense) about Pivot.
    ''' </summary>
    Private Sub RotateSelectedObjects(Angle As Single, Pivot As PointF)
        Dim MyMatrix As New Matrix
        MyMatrix.RotateAt(Angle, Pivot)
        TransformSelectedObjects(MyMatrix, Angle)
    End Sub

    Private Sub ScaleSelectedObjects(Factor As Single, Pivot As PointF)
        TransformSelectedObjects(New Matrix(Factor, 0, 0, Factor, Pivot.X * (1 - Factor), Pivot.Y * (1 - Factor)))
    End Sub

    ''' <summary>
    ''' Scale This Amount: scales the selection by ObjectScale about the centre of its bounding box
    ''' (About Center) or about the design origin (About Origin).
    ''' </summary>
    Private Sub ScaleAtClick()
        Dim Pivot As New PointF(0, 0)
        If IsAboutCenter Then
            Dim MyMaxRec As RectangleF
            GetMaxRectangle(MyMaxRec)
            Pivot = New PointF((MyMaxRec.Left + MyMaxRec.Right) / 2, (MyMaxRec.Top + MyMaxRec.Bottom) / 2)
        End If
        ScaleSelectedObjects(StartUp.AppSettings.Defaults.ObjectScale, Pivot)
        UpdateUndoBuffer()
    End Sub

    ''' <summary>
    ''' Space Curves Equally: each click on a handle of a selected curve adds it to the picks; the
    ''' right click spaces them (SpaceCurvesEqually).
    ''' </summary>
    Private Sub PickCurveToSpace()
        Dim Curve, ChildCurve, Handle As Integer
        Dim IsChild As Boolean
        If IsOverWhichCurveAndHandle(Me, Curve, ChildCurve, Handle, IsChild) Then
            MultiPointIndexes.Add(New MultiPointsClass With {.Handle = Handle, .ParentCurve = Curve, .ChildCurve = ChildCurve, .MultiStepIsChild = IsChild, .MultiStepGroupID = MyGraphicObjects(Curve).GroupGUID})
            MultiStepIndex += 1
        End If
        RedrawJustObjects()
    End Sub

    ''' <summary>
    ''' Mirror curve about two points: the first click is a point of the mirror line, the second
    ''' another; the selection is then mirrored about the line through them.
    ''' </summary>
    Private Sub MirrorAboutTwoPointsClick(P As PointF)
        If MultiStepIndex = 0 Then
            RotationPoint = P
            MultiStepIndex = 1
            StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.MirrorCurveAboutTwoPointsStep2
        ElseIf P <> RotationPoint Then
            ' Reflection about a line at angle a through RotationPoint: [cos 2a, sin 2a; sin 2a, -cos 2a].
            Dim a As Double = Math.Atan2(P.Y - RotationPoint.Y, P.X - RotationPoint.X)
            Dim Cos2 As Single = Math.Cos(2 * a), Sin2 As Single = Math.Sin(2 * a)
            TransformSelectedObjects(New Matrix(Cos2, Sin2, Sin2, -Cos2, RotationPoint.X - Cos2 * RotationPoint.X - Sin2 * RotationPoint.Y, RotationPoint.Y - Sin2 * RotationPoint.X + Cos2 * RotationPoint.Y))
            MultiStepIndex = 0
            StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.MirrorCurveAboutTwoPointsStep1
            UpdateUndoBuffer()
        End If
        RedrawJustObjects()
    End Sub

    ''' <summary>
    ''' Rotate using two points (FreeRotate) and Scale Using Two Points: the first click sets the
    ''' pivot, the second the point the mouse then turns or stretches the selection from, and the
    ''' third keeps the change, as one undo step.
    ''' </summary>
    Private Sub TwoPointToolClick(P As PointF)
        Select Case MultiStepIndex
            Case 0
                RotationPoint = P
            Case 1
                LastTransformedMousePoint = P
            Case Else
                UpdateUndoBuffer()
        End Select
        MultiStepIndex = (MultiStepIndex + 1) Mod 3
        If CurrentMode = "FreeRotate" Then
            StartUp.MyTopForm.InstructionStatusBar.Text = {My.Resources.FreeRotateStep1, My.Resources.FreeRotateStep2, My.Resources.FreeRotateStep3}(MultiStepIndex)
        Else
            StartUp.MyTopForm.InstructionStatusBar.Text = {My.Resources.ScaleUsingTwoPointsStep1, My.Resources.ScaleUsingTwoPointsStep2, My.Resources.ScaleUsingTwoPointsStep3}(MultiStepIndex)
        End If
        RedrawJustObjects()
    End Sub

    ''' <summary>
    ''' After the second click the selection follows the mouse: it turns by the angle the mouse
    ''' moved about the pivot, or scales by the ratio of its distances from the pivot.
    ''' </summary>
    Private Sub TwoPointToolMove(P As PointF)
        If MultiStepIndex <> 2 Then Exit Sub
        Dim R As PointF = RotationPoint, L As PointF = LastTransformedMousePoint
        If CurrentMode = "FreeRotate" Then
            RotateSelectedObjects((Math.Atan2(P.Y - R.Y, P.X - R.X) - Math.Atan2(L.Y - R.Y, L.X - R.X)) * 180 / Math.PI, R)
        Else
            Dim Before As Double = Math.Sqrt((L.X - R.X) ^ 2 + (L.Y - R.Y) ^ 2)
            Dim After As Double = Math.Sqrt((P.X - R.X) ^ 2 + (P.Y - R.Y) ^ 2)
            ' A point on the pivot would scale to nothing, with no way back.
            If Before = 0 Or After = 0 Then Exit Sub
            ScaleSelectedObjects(After / Before, R)
        End If
        LastTransformedMousePoint = P
    End Sub

    ''' <summary>
    ''' Offset Curve: the first click picks the object under the mouse, the second adds a copy of it
    ''' offset to pass at the clicked point's distance from the curve, on that side.
    ''' </summary>
    Private Sub OffsetCurveClick(P As PointF)
        If MultiStepIndex = 0 Then
            For i = 0 To MyGraphicObjects.Count - 1
                Dim Graphic As GraphicOject = MyGraphicObjects(i)
                If Not Graphic.Hide And Not Graphic.ConstructionLine AndAlso Graphic.MainPath.IsOutlineVisible(CurrentMousePoint, PathSelectionPen) Then
                    MultiStepParentCurve1 = i
                    MultiStepIndex = 1
                    StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.OffsetCurveStep2
                    Exit For
                End If
            Next
            Exit Sub
        End If
        Dim Original As GraphicOject = MyGraphicObjects(MultiStepParentCurve1)
        Dim Distance As Single = SignedDistanceToCurve(Original, P)
        Dim Copy As GraphicOject = CopyBySerialization(Original)
        Copy.InitializeComponents()
        Copy.PathPoints = OffsetPoints(Original.PathPoints, Distance, Original.Closed)
        Copy.JumpAnchorPoints.Clear()
        For Each Child As GraphicOject In Copy.ChildGraphic
            Child.InitializeComponents()
            Child.PathPoints = OffsetPoints(Child.PathPoints, Distance, Original.Closed)
        Next
        MyGraphicObjects.Add(Copy)
        MultiStepIndex = 0
        StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.OffsetCurveStep1
        UpdateUndoBuffer()
    End Sub

    ''' <summary>
    ''' Distance in design units from P to the object's drawn outline (MainPath, on the screen),
    ''' positive on the left of the path's direction as the screen shows it (the normal (-dy, dx)).
    ''' </summary>
    Private Function SignedDistanceToCurve(Graphic As GraphicOject, P As PointF) As Single
        Dim ToDesign As New Matrix
        ToDesign.Scale(1 / CurrentZoomValue, 1 / CurrentZoomValue)
        ToDesign.Translate(-CanvasStartX, -CanvasStartY)
        Dim Flat As GraphicsPath = CType(Graphic.MainPath.Clone, GraphicsPath)
        Flat.Flatten(ToDesign, 0.1)
        Dim Points As List(Of PointF) = Flat.PathPoints.ToList
        If Graphic.Closed Then Points.Add(Points(0))
        Dim Best As Double = Double.MaxValue, Side As Double = 1
        For i = 0 To Points.Count - 2
            Dim A As PointF = Points(i), B As PointF = Points(i + 1)
            Dim dX As Double = B.X - A.X, dY As Double = B.Y - A.Y
            Dim t As Double = 0
            If dX * dX + dY * dY > 0 Then t = Math.Max(0, Math.Min(1, ((P.X - A.X) * dX + (P.Y - A.Y) * dY) / (dX * dX + dY * dY)))
            Dim qX As Double = P.X - (A.X + t * dX), qY As Double = P.Y - (A.Y + t * dY)
            Dim d As Double = Math.Sqrt(qX * qX + qY * qY)
            If d < Best Then
                Best = d
                Side = If(dX * qY - dY * qX < 0, -1, 1)
            End If
        Next
        Return Best * Side
    End Function

    ''' <summary>
    ''' Offsets the control polygon (the points in order, control points included) by Distance
    ''' along the normal (-dy, dx) of each edge; each point goes to where its two moved edges meet.
    ''' For a line this is the exact offset, for a Bézier a close one.
    ''' </summary>
    Private Function OffsetPoints(Points As List(Of PointF), Distance As Single, Closed As Boolean) As List(Of PointF)
        Dim Result As New List(Of PointF)
        For i = 0 To Points.Count - 1
            Dim N1 As PointF = EdgeNormal(Points, i, -1, Closed), N2 As PointF = EdgeNormal(Points, i, 1, Closed)
            If N1.IsEmpty Then N1 = N2
            If N2.IsEmpty Then N2 = N1
            Dim Join As Single = 1 + N1.X * N2.X + N1.Y * N2.Y
            If Join < 0.01 Then Join = 2 : N2 = N1
            Result.Add(New PointF(Points(i).X + Distance * (N1.X + N2.X) / Join, Points(i).Y + Distance * (N1.Y + N2.Y) / Join))
        Next
        Return Result
    End Function

    ''' <summary>
    ''' Unit normal (-dy, dx) of the edge between point i and its nearest distinct neighbour before
    ''' (Direction -1) or after (1) it, wrapping round on a closed path; Empty when there is none.
    ''' </summary>
    Private Function EdgeNormal(Points As List(Of PointF), i As Integer, Direction As Integer, Closed As Boolean) As PointF
        For k = 1 To Points.Count - 1
            Dim j As Integer = i + Direction * k
            If Not Closed And (j < 0 Or j >= Points.Count) Then Exit For
            j = (j + Points.Count) Mod Points.Count
            Dim dX As Single = (Points(j).X - Points(i).X) * Direction, dY As Single = (Points(j).Y - Points(i).Y) * Direction
            Dim Length As Single = Math.Sqrt(dX * dX + dY * dY)
            If Length > 0.0001 Then Return New PointF(-dY / Length, dX / Length)
        Next
        Return PointF.Empty
    End Function

End Class
