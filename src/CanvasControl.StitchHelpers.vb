' Builds the stitch point lists for a graphic, adding underlay points, lock stitches and satin
' pairs, and provides the geometry that locates points on a polyline by distance or ratio. It also
' deep-copies values through a BinaryFormatter round trip and handles the edit modes that move
' graphics between MyGraphicObjects and a parent's ChildGraphic list. StichLinePoints and
' StitchLineInfo are kept parallel: every point added or inserted here comes with one
' StitchPointProperties at the same index. The pick handlers share MultiStepIndex,
' MultiStepParentCurve1, CurrentMode and CurrentMousePoint with the rest of the control, and each
' change they make ends with UpdateUndoBuffer.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices


Partial Public Class CanvasControl
    Inherits UserControl

#Region " Add Lock Stiches "

    ''' <summary>
    ''' Puts the points of each child flagged IsUnderlay at the front of the graphic's stitch list,
    ''' ahead of any stitches already there. When there are several underlays, the one handled last
    ''' ends up first in the list.
    ''' </summary>
    Public Sub AddUnderlay(Graphic As GraphicOject)
        For Each graph In Graphic.ChildGraphic
            If graph.IsUnderlay Then
                ' Walking the path backwards while inserting at index 0 keeps the underlay points
                ' in their path order. For path A, B, C the inserts are C, then B, then A, which
                ' gives A, B, C at the front.
                For i = graph.PathPoints.Count - 1 To 0 Step -1
                    Graphic.StichLinePoints.Insert(0, New PointF(graph.PathPoints(i).X, graph.PathPoints(i).Y))
                    Graphic.StitchLineInfo.Insert(0, New StitchPointProperties(-1, 0, False, False, False))
                Next
                ' CInt rounds the underlay's stitch length to a whole number. The last argument is
                ' the underlay's path point count plus one, taken after the insert.
                AddStichesToLongLines(Graphic, CInt(graph.StichLength), graph.PathPoints.Count + 1)
            End If
        Next

    End Sub
    ''' <summary>
    ''' The start lock reads StichLinePoints(1) and the end lock reads the point at Count - 2, so
    ''' each lock needs a list of at least two points.
    ''' </summary>
    Public Sub AddLockStiches(ByRef Graphic As GraphicOject)
        Dim LockLength As Integer = 10

        If Graphic.LockAtStart Then

            'Insert lock stiches
            Dim MyStartNormalPoint As New PointF(Graphic.StichLinePoints(0).X, Graphic.StichLinePoints(0).Y)
            ' The Integer-distance ReturnPoint caps the ratio at 1. For a first point (0,0) and a
            ' second point (30,0) the gap point is (10,0). If the second point is only 6 away, the
            ' gap point is the second point itself. If the two points coincide, the ratio is also
            ' set to 1 and the gap point equals the start point.
            Dim MystartAfterGap As PointF = StartUp.MyNewCurrentDocument.MyCanvasControl.ReturnPoint(Graphic.StichLinePoints(0), LockLength, Graphic.StichLinePoints(1))
            ' Each pass inserts the gap point and then the start point at the front. Two passes
            ' give start, gap, start, gap, start, so the needle runs back and forth over the first
            ' LockLength units before the design stitches.
            For i = 0 To 1
                ' Each stitch point is inserted together with a default StitchPointProperties so
                ' that the two lists keep matching indexes.
                Graphic.StichLinePoints.Insert(0, New PointF(MystartAfterGap.X, MystartAfterGap.Y))
                Graphic.StitchLineInfo.Insert(0, New StitchPointProperties(-1, 0, False, False, False))
                Graphic.StichLinePoints.Insert(0, New PointF(MyStartNormalPoint.X, MyStartNormalPoint.Y))
                Graphic.StitchLineInfo.Insert(0, New StitchPointProperties(-1, 0, False, False, False))
            Next
        End If
        ' The end point is read after the start lock has been inserted. This is only the same
        ' point as before when the list had at least two points.
        If Graphic.LockAtEnd Then
            'Insert lock stiches
            Dim MyEndNormalPoint As New PointF(Graphic.StichLinePoints(Graphic.StichLinePoints.Count - 1).X, Graphic.StichLinePoints(Graphic.StichLinePoints.Count - 1).Y)
            ' The gap is measured back toward the point before the last. With a last point (0,0)
            ' and a previous point (20,0), the list gets gap, end, gap, end appended, at (10,0)
            ' and (0,0).
            Dim MyEndAfterGap As PointF = StartUp.MyNewCurrentDocument.MyCanvasControl.ReturnPoint(Graphic.StichLinePoints(Graphic.StichLinePoints.Count - 1), LockLength, Graphic.StichLinePoints(Graphic.StichLinePoints.Count - 2))
            For i = 0 To 1
                Graphic.StichLinePoints.Add(New PointF(MyEndAfterGap.X, MyEndAfterGap.Y))
                Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False))
                Graphic.StichLinePoints.Add(New PointF(MyEndNormalPoint.X, MyEndNormalPoint.Y))
                Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False))
            Next
        End If
    End Sub

#End Region
#Region " Rotate Point Array "


    ''' <summary>
    ''' Rotates the array's own elements in place about its first point. Matrix angles are in
    ''' degrees, and an empty array fails on MyPointArray(0). The result is always True.
    ''' </summary>
    Public Function RotatePointArray(ByVal RotationAngle As Single, ByRef MyPointArray() As PointF) As Boolean
        Dim myMatrix As New Matrix
        myMatrix.RotateAt(RotationAngle, New PointF(MyPointArray(0).X, MyPointArray(0).Y))
        myMatrix.TransformPoints(MyPointArray)
        Return True
    End Function
    ''' <summary>
    ''' The list is copied to an array because Matrix.TransformPoints works on arrays.
    ''' </summary>
    Public Function RotatePointArray(ByVal RotationAngle As Single, ByRef MyPointArray As System.Collections.Generic.List(Of PointF), ByVal RotationPoint As PointF) As Boolean
        'copy point array


        Dim MyPointArrayArray() As PointF = MyPointArray.ToArray
        Dim myMatrix As New Matrix
        myMatrix.RotateAt(RotationAngle, RotationPoint)
        myMatrix.TransformPoints(MyPointArrayArray)
        ' ByRef lets the caller's variable receive a new List. Any other reference to the old list
        ' still sees the points before the rotation.
        MyPointArray = MyPointArrayArray.ToList
        Return True
    End Function

#End Region
#Region " Copy List by VALUE using Serialization"

    ''' <summary>
    ''' Each overload makes a deep copy by serializing the value into a memory stream and reading it
    ''' back. The copy shares no references with the source, and every type reachable from the value
    ''' must be serializable for this to work.
    ''' </summary>
    Public Function CopyBySerialization(ByVal MyIntegerList As System.Collections.Generic.List(Of Integer)) As System.Collections.Generic.List(Of Integer)
        Dim buffer As New System.IO.MemoryStream()
        Dim formatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
        buffer.SetLength(0)
        formatter.Serialize(buffer, MyIntegerList)
        ' The stream must be rewound before Deserialize, because Serialize leaves the position at
        ' the end of the written data.
        buffer.Seek(0, System.IO.SeekOrigin.Begin)
        Return CType(formatter.Deserialize(buffer), System.Collections.Generic.List(Of Integer))
    End Function
    Public Function CopyBySerialization(ByVal MyStitchPointPropertiesList As System.Collections.Generic.List(Of StitchPointProperties)) As System.Collections.Generic.List(Of StitchPointProperties)
        Dim buffer As New System.IO.MemoryStream()
        Dim formatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
        buffer.SetLength(0)
        formatter.Serialize(buffer, MyStitchPointPropertiesList)
        buffer.Seek(0, System.IO.SeekOrigin.Begin)
        Return CType(formatter.Deserialize(buffer), System.Collections.Generic.List(Of StitchPointProperties))
    End Function
    Public Function CopyBySerialization(ByVal MyStringArray() As String) As String()
        Dim buffer As New System.IO.MemoryStream()
        Dim formatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
        buffer.SetLength(0)
        formatter.Serialize(buffer, MyStringArray)
        buffer.Seek(0, System.IO.SeekOrigin.Begin)
        Return CType(formatter.Deserialize(buffer), String())
    End Function
    Public Function CopyBySerialization(ByVal MySectionOrdering As SectionOrderingClass) As SectionOrderingClass
        Dim buffer As New System.IO.MemoryStream()
        Dim formatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
        buffer.SetLength(0)
        formatter.Serialize(buffer, MySectionOrdering)
        buffer.Seek(0, System.IO.SeekOrigin.Begin)
        Return CType(formatter.Deserialize(buffer), SectionOrderingClass)
    End Function
    Public Function CopyBySerialization(ByVal MyStitchPointProperties As StitchPointProperties) As StitchPointProperties
        Dim buffer As New System.IO.MemoryStream()
        Dim formatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
        buffer.SetLength(0)
        formatter.Serialize(buffer, MyStitchPointProperties)
        buffer.Seek(0, System.IO.SeekOrigin.Begin)
        Return CType(formatter.Deserialize(buffer), StitchPointProperties)
    End Function
    Public Function CopyBySerialization(ByVal MyPointColumnGroup As PointColumnGroup) As PointColumnGroup
        Dim buffer As New System.IO.MemoryStream()
        Dim formatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
        buffer.SetLength(0)
        formatter.Serialize(buffer, MyPointColumnGroup)
        buffer.Seek(0, System.IO.SeekOrigin.Begin)
        Return CType(formatter.Deserialize(buffer), PointColumnGroup)
    End Function
    Public Function CopyBySerialization(ByVal MyPointColumnGroupList As System.Collections.Generic.List(Of PointColumnGroup)) As System.Collections.Generic.List(Of PointColumnGroup)
        Dim buffer As New System.IO.MemoryStream()
        Dim formatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
        buffer.SetLength(0)
        formatter.Serialize(buffer, MyPointColumnGroupList)
        buffer.Seek(0, System.IO.SeekOrigin.Begin)
        Return CType(formatter.Deserialize(buffer), System.Collections.Generic.List(Of PointColumnGroup))
    End Function
    Public Function CopyBySerialization(ByVal MyImage As Image) As Image
        Dim buffer As New System.IO.MemoryStream()
        Dim formatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
        buffer.SetLength(0)
        formatter.Serialize(buffer, MyImage)
        buffer.Seek(0, System.IO.SeekOrigin.Begin)
        Return CType(formatter.Deserialize(buffer), Image)
    End Function

    ''' <summary>
    ''' The whole object graph reachable from the graphic is copied, including its ChildGraphic
    ''' list.
    ''' </summary>
    Public Function CopyBySerialization(ByVal MyGraphicObject As GraphicOject) As GraphicOject
        Dim buffer As New System.IO.MemoryStream()
        Dim formatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
        buffer.SetLength(0)
        formatter.Serialize(buffer, MyGraphicObject)
        buffer.Seek(0, System.IO.SeekOrigin.Begin)
        Return CType(formatter.Deserialize(buffer), GraphicOject)
    End Function
    Public Function CopyBySerialization(ByVal MyListOfGraphicObject As System.Collections.Generic.List(Of GraphicOject)) As System.Collections.Generic.List(Of GraphicOject)
        Dim buffer As New System.IO.MemoryStream()
        Dim formatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
        buffer.SetLength(0)
        formatter.Serialize(buffer, MyListOfGraphicObject)
        buffer.Seek(0, System.IO.SeekOrigin.Begin)
        Return CType(formatter.Deserialize(buffer), System.Collections.Generic.List(Of GraphicOject))
    End Function
    Public Function CopyBySerialization(ByVal MyGraphicsPath As Drawing2D.GraphicsPath) As Drawing2D.GraphicsPath
        Dim buffer As New System.IO.MemoryStream()
        Dim formatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
        buffer.SetLength(0)
        formatter.Serialize(buffer, MyGraphicsPath)
        buffer.Seek(0, System.IO.SeekOrigin.Begin)
        Return CType(formatter.Deserialize(buffer), Drawing2D.GraphicsPath)
    End Function
    Public Function CopyBySerialization(ByVal MyGraphicsPathList As System.Collections.Generic.List(Of Drawing2D.GraphicsPath)) As System.Collections.Generic.List(Of Drawing2D.GraphicsPath)
        Dim buffer As New System.IO.MemoryStream()
        Dim formatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
        buffer.SetLength(0)
        formatter.Serialize(buffer, MyGraphicsPathList)
        buffer.Seek(0, System.IO.SeekOrigin.Begin)
        Return CType(formatter.Deserialize(buffer), System.Collections.Generic.List(Of Drawing2D.GraphicsPath))
    End Function
    Public Function CopyBySerialization(ByVal MyListOfPointF As System.Collections.Generic.List(Of PointF)) As System.Collections.Generic.List(Of PointF)
        Dim buffer As New System.IO.MemoryStream()
        Dim formatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
        buffer.SetLength(0)
        formatter.Serialize(buffer, MyListOfPointF)
        buffer.Seek(0, System.IO.SeekOrigin.Begin)

        Return CType(formatter.Deserialize(buffer), System.Collections.Generic.List(Of PointF))
    End Function
    Public Function CopyBySerialization(ByVal MyListOfString As System.Collections.Generic.List(Of String)) As System.Collections.Generic.List(Of String)
        Dim buffer As New System.IO.MemoryStream()
        Dim formatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
        buffer.SetLength(0)
        formatter.Serialize(buffer, MyListOfString)
        buffer.Seek(0, System.IO.SeekOrigin.Begin)

        Return CType(formatter.Deserialize(buffer), System.Collections.Generic.List(Of String))
    End Function
    Public Function CopyBySerialization(ByVal MyListOfPointF() As PointF) As PointF()
        Dim buffer As New System.IO.MemoryStream()
        Dim formatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
        buffer.SetLength(0)
        formatter.Serialize(buffer, MyListOfPointF)
        buffer.Seek(0, System.IO.SeekOrigin.Begin)
        Return CType(formatter.Deserialize(buffer), PointF())
    End Function
#End Region
#Region " Clear Section Graphics "

    ''' <summary>
    ''' Removes the children flagged IsSectionStartPath and keeps copies of the others in their
    ''' order. It then rebuilds each child's paths and handles at the current zoom and canvas
    ''' offset, since the copies come without them.
    ''' </summary>
    Public Sub ClearSectionChildGraphics(ByVal Graphic As GraphicOject)
        'remove section starting graphics
        Dim MyGraphicList As New System.Collections.Generic.List(Of GraphicOject)

        ' Only the children that are not section-start paths are kept, in their original order.
        ' Each kept child is copied on its own.
        For i = 0 To Graphic.ChildGraphic.Count - 1
            If Not Graphic.ChildGraphic(i).IsSectionStartPath Then
                MyGraphicList.Add(CopyBySerialization(Graphic.ChildGraphic(i)))
            End If
        Next

        ' The filtered list is copied again as a whole, so the new ChildGraphic list shares
        ' nothing with MyGraphicList.
        Graphic.ChildGraphic = CopyBySerialization(MyGraphicList)

        ' Translate is applied first and Scale is prepended, so a point is scaled and then
        ' shifted. With zoom 2 and a canvas start of (100,50), the point (10,10) maps to (120,70).
        Dim transform As Matrix = New Matrix()
        transform.Translate(CanvasStartX, CanvasStartY)
        transform.Scale(CurrentZoomValue, CurrentZoomValue)

        For Each gra In Graphic.ChildGraphic

            ' InitializeComponents comes first, then CreatePaths rebuilds MainPath in design
            ' units. Only after that is the zoom and offset transform applied.
            gra.InitializeComponents()
            CreatePaths(gra)
            gra.MainPath.Transform(transform)

            Misc.CreateHandles(gra)

            ' This assumes CreateHandles gave the child at least one HandlePath per path point.
            For i = 0 To gra.PathPoints.Count - 1
                gra.HandlePath(i).Transform(transform)
            Next
        Next


    End Sub
#End Region
#Region " Holes, Added Graphics, Underlay and Satin Sides "

    ''' <summary>
    ''' The first object whose outline is under the mouse, as Select finds it, or -1.
    ''' </summary>
    Public Function ObjectUnderMouse() As Integer
        ' Hidden objects are skipped. Only a hit on the outline within PathSelectionPen's width
        ' counts, not a click inside the shape. FindIndex gives -1 when nothing matches.
        Return MyGraphicObjects.FindIndex(Function(G) Not G.Hide AndAlso G.MainPath.IsOutlineVisible(CurrentMousePoint, PathSelectionPen))
    End Function

    ''' <summary>
    ''' A pick in the AddHole, AddGraphic or AddUnderlay mode. The first pick chooses the object,
    ''' the second the object that becomes its hole (IsHole), added part (IsAdded) or underlay
    ''' (IsUnderlay): it leaves the list and is kept as a child of the first.
    ''' </summary>
    Public Sub PickChildGraphic(Index As Integer)
        ' A miss (-1) leaves the step unchanged.
        If Index < 0 Then Exit Sub
        ' MultiStepIndex 0 waits for the parent; MultiStepIndex 1 waits for the part.
        Select Case MultiStepIndex
            Case 0
                ' In AddUnderlay mode a parent that already holds an underlay is refused, and the
                ' step stays at 0.
                If CurrentMode = "AddUnderlay" AndAlso MyGraphicObjects(Index).ChildGraphic.Exists(Function(C) C.IsUnderlay) Then
                    MsgBox("This graphic already has an underlay.")
                    Exit Sub
                End If
                ' The parent is remembered by its index. It is only read again before the part is
                ' removed from the list, while that index is still valid.
                MultiStepParentCurve1 = Index
                MultiStepIndex = 1
                ' Any mode other than AddHole or AddGraphic shows the underlay text.
                StartUp.MyTopForm.InstructionStatusBar.Text = If(CurrentMode = "AddHole", My.Resources.AddHoleStep2, If(CurrentMode = "AddGraphic", My.Resources.AddGraphicStep2, My.Resources.AddUnderlayStep2))
            Case 1
                MultiStepIndex = 0
                StartUp.MyTopForm.InstructionStatusBar.Text = If(CurrentMode = "AddHole", My.Resources.AddHoleStep1, If(CurrentMode = "AddGraphic", My.Resources.AddGraphicStep1, My.Resources.AddUnderlayStep1))
                ' Picking the parent a second time just resets the step without changing anything.
                If Index = MultiStepParentCurve1 Then Exit Sub
                Dim Part As GraphicOject = MyGraphicObjects(Index)
                ' Exactly one of the three flags ends up True for the three add modes. The others
                ' are cleared, so a part re-added in a new role loses its old one.
                Part.IsHole = CurrentMode = "AddHole"
                Part.IsAdded = CurrentMode = "AddGraphic"
                Part.IsUnderlay = CurrentMode = "AddUnderlay"
                Part.IsSectionStartPath = False
                Part.Selected = False
                ' The part is added to the parent before RemoveAt, so the same object moves from
                ' the top-level list into the child list.
                MyGraphicObjects(MultiStepParentCurve1).ChildGraphic.Add(Part)
                MyGraphicObjects.RemoveAt(Index)
                UpdateUndoBuffer()
        End Select
    End Sub

    ''' <summary>
    ''' A pick in the RemoveHole or RemoveGraphic mode: the hole (or added part) under the mouse
    ''' becomes an object of its own again, placed after the object it belonged to.
    ''' </summary>
    Public Sub ReleaseChildGraphic()
        For i = 0 To MyGraphicObjects.Count - 1
            Dim Children As List(Of GraphicOject) = MyGraphicObjects(i).ChildGraphic
            For c = 0 To Children.Count - 1
                Dim Part As GraphicOject = Children(c)
                ' RemoveHole mode matches children flagged IsHole; any other mode matches IsAdded.
                ' A hit is either inside the part's MainPath or on its outline.
                If If(CurrentMode = "RemoveHole", Part.IsHole, Part.IsAdded) AndAlso (Part.MainPath.IsVisible(CurrentMousePoint) Or Part.MainPath.IsOutlineVisible(CurrentMousePoint, PathSelectionPen)) Then
                    ' Exit Sub follows right after the removal, so neither loop runs on with
                    ' indexes that have shifted.
                    Children.RemoveAt(c)
                    Part.IsHole = False
                    Part.IsAdded = False
                    ' Inserting at i + 1 puts the released part right after its former parent.
                    MyGraphicObjects.Insert(i + 1, Part)
                    UpdateUndoBuffer()
                    Exit Sub
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' A pick in the RemoveUnderlay mode: object Index loses its underlay.
    ''' </summary>
    Public Sub RemoveUnderlay(Index As Integer)
        If Index < 0 Then Exit Sub
        ' RemoveAll returns the number of children removed. The undo buffer is only updated when
        ' at least one underlay was actually removed.
        If MyGraphicObjects(Index).ChildGraphic.RemoveAll(Function(C) C.IsUnderlay) > 0 Then UpdateUndoBuffer()
    End Sub

    ''' <summary>
    ''' Swaps the inside and outside rails of satin Index. The widths change places with their
    ''' signs turned, so an automatic satin's rails, offset again from the path, stay where they
    ''' are with the sides swapped.
    ''' </summary>
    Public Sub ReverseInsideOutsideOrder(Index As Integer)
        If Index < 0 Then Exit Sub
        Dim Graphic As GraphicOject = MyGraphicObjects(Index)
        If Not Graphic.TypeOfStichLine = "Satin" Then Exit Sub
        ' Children 0 and 1 are only swapped when both exist. The widths are swapped in every case.
        If Graphic.ChildGraphic.Count >= 2 Then
            Dim Inside As GraphicOject = Graphic.ChildGraphic(0)
            Graphic.ChildGraphic(0) = Graphic.ChildGraphic(1)
            Graphic.ChildGraphic(1) = Inside
        End If
        ' For example, inside 3 and outside 5 become inside -5 and outside -3.
        Dim InsideWidth As Single = Graphic.SatinWidthInside
        Graphic.SatinWidthInside = -Graphic.SatinWidthOutside
        Graphic.SatinWidthOutside = -InsideWidth
        UpdateUndoBuffer()
    End Sub

#End Region
#Region " Return Point Functions "

    ''' <summary>
    ''' Only the direct children are searched. The first one with a matching SectionID is returned,
    ''' or Nothing if none matches.
    ''' </summary>
    Public Function ReturnGraphicForSectionID(ByVal Graphic As GraphicOject, ByVal SectionID As Integer) As GraphicOject
        For Each graph In Graphic.ChildGraphic
            If graph.SectionID = SectionID Then Return graph
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Walks the polyline and adds up segment lengths until the total passes Length, then
    ''' interpolates inside that segment. For (0,0), (10,0), (10,10) and Length 15, the result is
    ''' Ratio 0.5, the point (10,5) and CurrentIndex 1.
    ''' </summary>
    Public Function ReturnPoint(ByRef Length As Single, ByVal MyFlattenCurvePoints As System.Collections.Generic.List(Of PointF), ByRef MyPoint As PointF, ByRef CurrentIndex As Integer, ByRef Ratio As Single) As Boolean
        Dim iX1, iX2, iY1, iY2, Q, Q1, D As Single
        Dim TraveledDistance As Single
        For a = 0 To MyFlattenCurvePoints.Count - 2
            iX1 = MyFlattenCurvePoints(a).X
            iX2 = MyFlattenCurvePoints(a + 1).X
            iY1 = MyFlattenCurvePoints(a).Y
            iY2 = MyFlattenCurvePoints(a + 1).Y


            ' Segment length by Pythagoras. A zero-length segment adds nothing to the total and so
            ' is never the one chosen.
            D = (((iX2 - iX1) ^ 2 + (iY2 - iY1) ^ 2) ^ (1 / 2))
            TraveledDistance = TraveledDistance + D
            ' The test is strict. Length 10 on the example above lands at the start of segment 1
            ' with Ratio 0, not at the end of segment 0.
            If TraveledDistance > Length Then
                Q1 = TraveledDistance - D
                Q = Length - Q1
                Ratio = Q / D
                MyPoint.X = iX1 + (Ratio * (iX2 - iX1))
                MyPoint.Y = iY1 + (Ratio * (iY2 - iY1))
                CurrentIndex = a
                Return True
            End If
        Next
        ' Returns False when Length is at or past the total length, or when there are fewer than
        ' two points. In that case MyPoint, CurrentIndex and Ratio keep their incoming values.
        Return False
    End Function
    ''' <summary>
    ''' The same walk as the overload above, but it reports only the point.
    ''' </summary>
    Public Function ReturnPoint(ByRef Length As Single, ByVal MyFlattenCurvePoints As System.Collections.Generic.List(Of PointF), ByRef MyPoint As PointF) As Boolean
        Dim iX1, iX2, iY1, iY2, Q, Q1, D As Single
        Dim TraveledDistance As Single
        For a = 0 To MyFlattenCurvePoints.Count - 2
            iX1 = MyFlattenCurvePoints(a).X
            iX2 = MyFlattenCurvePoints(a + 1).X
            iY1 = MyFlattenCurvePoints(a).Y
            iY2 = MyFlattenCurvePoints(a + 1).Y


            D = (((iX2 - iX1) ^ 2 + (iY2 - iY1) ^ 2) ^ (1 / 2))
            TraveledDistance = TraveledDistance + D
            If TraveledDistance > Length Then
                Q1 = TraveledDistance - D
                Q = Length - Q1
                MyPoint.X = iX1 + (Q / D * (iX2 - iX1))
                MyPoint.Y = iY1 + (Q / D * (iY2 - iY1))
                Return True
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Reuses a CurrentIndex and Ratio from an earlier walk to find the point at the same relative
    ''' place on another list. It needs CurrentIndex + 1 to be a valid index.
    ''' </summary>
    Public Function ReturnPoint(ByVal MyFlattenCurvePoints As System.Collections.Generic.List(Of PointF), ByRef MyPoint As PointF, ByRef CurrentIndex As Integer, ByRef Ratio As Single) As Boolean
        Dim iX1, iX2, iY1, iY2 As Single
        iX1 = MyFlattenCurvePoints(CurrentIndex).X
        iX2 = MyFlattenCurvePoints(CurrentIndex + 1).X
        iY1 = MyFlattenCurvePoints(CurrentIndex).Y
        iY2 = MyFlattenCurvePoints(CurrentIndex + 1).Y
        MyPoint.X = iX1 + (Ratio * (iX2 - iX1))
        MyPoint.Y = iY1 + (Ratio * (iY2 - iY1))
        Return True
    End Function
    ''' <summary>
    ''' Plain linear interpolation. Ratio 0 gives Point1, Ratio 1 gives Point2, and values outside 0
    ''' to 1 extrapolate. Ratio 0.25 from (0,0) to (8,4) gives (2,1).
    ''' </summary>
    Public Function ReturnPoint(ByVal Point1 As PointF, ByRef Point2 As PointF, ByVal Ratio As Single) As PointF
        Dim NewPoint As PointF
        Dim iX1, iX2, iY1, iY2 As Single
        iX1 = Point1.X
        iX2 = Point2.X
        iY1 = Point1.Y
        iY2 = Point2.Y
        NewPoint.X = iX1 + (Ratio * (iX2 - iX1))
        NewPoint.Y = iY1 + (Ratio * (iY2 - iY1))
        Return NewPoint
    End Function
    ''' <summary>
    ''' Moves Distance units from Point1 toward Point2. From (0,0) toward (30,40), where D is 50, a
    ''' distance of 10 gives the ratio 0.2 and the point (6,8).
    ''' </summary>
    Public Function ReturnPoint(ByVal Point1 As PointF, ByVal Distance As Integer, ByRef Point2 As PointF) As PointF
        'distance of line
        Dim NewPoint As PointF
        Dim iX1, iX2, iY1, iY2, D, MyRatio As Single
        iX1 = Point1.X
        iX2 = Point2.X
        iY1 = Point1.Y
        iY2 = Point2.Y
        D = (((iX2 - iX1) ^ 2 + (iY2 - iY1) ^ 2) ^ (1 / 2))
        MyRatio = Distance / D
        ' A distance longer than the segment stops at Point2. For example, 60 on the segment above
        ' gives (30,40).
        If Distance > D Then
            MyRatio = 1
        End If

        NewPoint.X = iX1 + (MyRatio * (iX2 - iX1))
        NewPoint.Y = iY1 + (MyRatio * (iY2 - iY1))
        Return NewPoint
    End Function
    ''' <summary>
    ''' Distance is used as a fraction of the segment, not as a length. Inside measures from Point1
    ''' toward Point2. Outside continues past Point2 in the same direction: a value of 0.5 on (0,0)
    ''' to (10,0) gives (15,0).
    ''' </summary>
    Public Function ReturnPoint(ByVal Point1 As PointF, ByVal Distance As Single, ByRef Point2 As PointF, ByVal Inside As Boolean, ByVal Outside As Boolean) As PointF
        'distance of line
        Dim NewPoint As PointF
        Dim iX1, iX2, iY1, iY2, MyRatio As Single
        iX1 = Point1.X
        iX2 = Point2.X
        iY1 = Point1.Y
        iY2 = Point2.Y
        MyRatio = Distance
        If Inside Then
            NewPoint.X = iX1 + (MyRatio * (iX2 - iX1))
            NewPoint.Y = iY1 + (MyRatio * (iY2 - iY1))
        End If
        ' When both flags are set, Outside is assigned last and wins. When neither is set, the
        ' result is the default PointF (0,0).
        If Outside Then
            NewPoint.X = iX2 + (MyRatio * (iX2 - iX1))
            NewPoint.Y = iY2 + (MyRatio * (iY2 - iY1))
        End If
        Return NewPoint
    End Function
    ''' <summary>
    ''' This overload does not cap the distance, so values beyond D land past Point2. For example,
    ''' 60 toward (30,40) gives (36,48).
    ''' </summary>
    Public Function ReturnPoint(ByVal Point1 As PointF, ByVal Distance As Integer, ByRef Point2 As PointF, ByVal DoNotLimit As Boolean) As PointF
        'distance of line
        Dim NewPoint As PointF
        Dim iX1, iX2, iY1, iY2, D, MyRatio As Single
        iX1 = Point1.X
        iX2 = Point2.X
        iY1 = Point1.Y
        iY2 = Point2.Y
        D = (((iX2 - iX1) ^ 2 + (iY2 - iY1) ^ 2) ^ (1 / 2))
        ' When the two points coincide, D is 0 and the coordinates come out as NaN.
        MyRatio = Distance / D
        NewPoint.X = iX1 + (MyRatio * (iX2 - iX1))
        NewPoint.Y = iY1 + (MyRatio * (iY2 - iY1))

        Return NewPoint
    End Function
    ''' <summary>
    ''' The same length walk, and it also sets Rotation to the chosen segment's direction in
    ''' degrees, from -180 to 180. With y growing downward, a segment from (0,0) to (0,10) gives 90.
    ''' </summary>
    Public Function ReturnPoint(ByRef Length As Single, ByRef Rotation As Single, ByVal MyFlattenCurvePoints As System.Collections.Generic.List(Of PointF), ByRef MyPoint As PointF) As Boolean
        Dim iX1, iX2, iY1, iY2, Q, Q1, D As Single
        Dim TraveledDistance As Single
        For a = 0 To MyFlattenCurvePoints.Count - 2
            iX1 = MyFlattenCurvePoints(a).X
            iX2 = MyFlattenCurvePoints(a + 1).X
            iY1 = MyFlattenCurvePoints(a).Y
            iY2 = MyFlattenCurvePoints(a + 1).Y


            D = (((iX2 - iX1) ^ 2 + (iY2 - iY1) ^ 2) ^ (1 / 2))
            TraveledDistance = TraveledDistance + D
            If TraveledDistance > Length Then
                Q1 = TraveledDistance - D
                Q = Length - Q1
                MyPoint.X = iX1 + (Q / D * (iX2 - iX1))
                MyPoint.Y = iY1 + (Q / D * (iY2 - iY1))
                ' Rotation is only written when a point is found. On False it keeps its incoming
                ' value.
                Rotation = Math.Atan2(iY2 - iY1, iX2 - iX1) * (180 / Math.PI)

                Return True
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Measures progress by change in X only, so Length is a horizontal distance. For (0,0) to
    ''' (10,5) and Length 4, the point is (4,2).
    ''' </summary>
    Public Function ReturnPointXLength(ByRef Length As Single, ByVal MyFlattenCurvePoints As System.Collections.Generic.List(Of PointF), ByRef MyPoint As PointF) As Boolean
        Dim iX1, iX2, iY1, iY2, Q, Q1, D As Single
        Dim TraveledDistance As Single
        For a = 0 To MyFlattenCurvePoints.Count - 2
            iX1 = MyFlattenCurvePoints(a).X
            iX2 = MyFlattenCurvePoints(a + 1).X
            iY1 = MyFlattenCurvePoints(a).Y
            iY2 = MyFlattenCurvePoints(a + 1).Y


            ' A vertical segment adds 0, and a segment going left lowers the running total.
            D = (iX2 - iX1)
            TraveledDistance = TraveledDistance + D
            If TraveledDistance > Length Then
                Q1 = TraveledDistance - D
                Q = Length - Q1
                MyPoint.X = iX1 + (Q / D * (iX2 - iX1))
                MyPoint.Y = iY1 + (Q / D * (iY2 - iY1))
                Return True
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Emits alternating inside and outside points, segment by segment. It reads
    ''' MyOutsideCurvePoints at every index used on the inside list, so the outside list needs at
    ''' least as many points.
    ''' </summary>
    Public Function AddSatinStitches(ByVal MyInsideCurvePoints As System.Collections.Generic.List(Of PointF), ByVal MyOutsideCurvePoints As System.Collections.Generic.List(Of PointF), ByRef Graphic As GraphicOject) As Boolean
        'add points between first points and second points

        'find length of point 1 to point2
        Dim SatinPoint As PointF
        Dim RatioIncrement As Integer
        Dim iX1, iX2, iY1, iY2, InsideLength As Single
        Dim oX1, oX2, oY1, oY2, OutsideLength As Single


        For a = 0 To MyInsideCurvePoints.Count - 2
            iX1 = MyInsideCurvePoints(a).X
            iX2 = MyInsideCurvePoints(a + 1).X
            iY1 = MyInsideCurvePoints(a).Y
            iY2 = MyInsideCurvePoints(a + 1).Y
            InsideLength = (((iX2 - iX1) ^ 2 + (iY2 - iY1) ^ 2) ^ (1 / 2))

            oX1 = MyOutsideCurvePoints(a).X
            oX2 = MyOutsideCurvePoints(a + 1).X
            oY1 = MyOutsideCurvePoints(a).Y
            oY2 = MyOutsideCurvePoints(a + 1).Y
            OutsideLength = (((oX2 - oX1) ^ 2 + (oY2 - oY1) ^ 2) ^ (1 / 2))

            If InsideLength > OutsideLength Then
                ' The pair count follows the longer of the two matching segments, and the
                ' conversion to Integer rounds. With lengths 12 and 9 and spacing 4 the count is 3.
                RatioIncrement = InsideLength / Graphic.SatinSpacing
            Else
                RatioIncrement = OutsideLength / Graphic.SatinSpacing
            End If

            'loop back assing points
            Dim TotalLengthCounterInc As Single = InsideLength / RatioIncrement
            Dim TotalLengthCounterInc2 As Single = OutsideLength / RatioIncrement


            ' TotalLengthCounterInc * i / InsideLength reduces to i / RatioIncrement, a fraction from
            ' 0 up to but not including 1. The segment end comes from the first pair of the next
            ' segment. When the count rounds to 0, the loop runs no times and the segment adds no
            ' points.
            For i = 0 To RatioIncrement - 1
                ' Each pair is added inside point first, then the outside point at the same
                ' fraction, giving a zigzag across the two rails.
                SatinPoint = New PointF
                SatinPoint.X = iX1 + ((TotalLengthCounterInc * i / InsideLength) * (iX2 - iX1))
                SatinPoint.Y = iY1 + ((TotalLengthCounterInc * i / InsideLength) * (iY2 - iY1))

                Graphic.StichLinePoints.Add(SatinPoint)
                Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False))

                SatinPoint = New PointF
                SatinPoint.X = oX1 + ((TotalLengthCounterInc2 * i / OutsideLength) * (oX2 - oX1))
                SatinPoint.Y = oY1 + ((TotalLengthCounterInc2 * i / OutsideLength) * (oY2 - oY1))

                Graphic.StichLinePoints.Add(SatinPoint)
                Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False))

            Next

        Next
        ' Only a closed graphic gets a final inside point. Otherwise the list ends with the last
        ' segment's pair at fraction (count - 1) / count.
        If Graphic.Closed Then
            'add another inside point
            SatinPoint = New PointF
            SatinPoint.X = MyInsideCurvePoints(MyInsideCurvePoints.Count - 1).X
            SatinPoint.Y = MyInsideCurvePoints(MyInsideCurvePoints.Count - 1).Y
            Graphic.StichLinePoints.Add(SatinPoint)
            Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False))
        End If

        Return True
    End Function
    ''' <summary>
    ''' Places pairs figure by figure. FigureInsideEndpoints and FigureOutsideEndpoints hold the
    ''' index where each figure starts in the matching point list. LengthCounter and LengthCounter2
    ''' are never reset, so each figure carries on along the whole curve from where the previous one
    ''' stopped.
    ''' </summary>
    Public Function AddSatinStitches(ByVal MyInsideCurvePoints As System.Collections.Generic.List(Of PointF), ByVal MyOutsideCurvePoints As System.Collections.Generic.List(Of PointF), ByRef Graphic As GraphicOject, ByVal GroupIt As Boolean) As Boolean
        'add points between first points and second points
        'find length of point 1 to point2
        Dim SatinPoint As PointF
        Dim iX1, iX2, iY1, iY2, InsideLength As Single
        Dim oX1, oX2, oY1, oY2, OutsideLength As Single
        Dim PairCount As Integer
        Dim TotalLengthCounterInc As Single
        Dim TotalLengthCounterInc2 As Single

        Dim LengthCounter, LengthCounter2 As Single
        Dim SatinPointArray(1) As PointF
        Dim CurrentIndex As Integer
        Dim Ratio As Single
        Dim InsideCovered, OutsideCovered As Single
        Dim GroupCounter As Integer

        ' The number of figures comes from the outside endpoint list, and the same a indexes both
        ' endpoint lists.
        For a = 0 To Graphic.FigureOutsideEndpoints.Count - 2
            InsideLength = 0
            OutsideLength = 0
            ' An exception stops only the current figure, and any points it already added stay in
            ' the lists. For example, a zero SatinSpacing makes the Integer conversion overflow,
            ' and that figure is skipped.
            Try
                For b = Graphic.FigureInsideEndpoints(a) To Graphic.FigureInsideEndpoints(a + 1) - 1
                    iX1 = MyInsideCurvePoints(b).X
                    iX2 = MyInsideCurvePoints(b + 1).X
                    iY1 = MyInsideCurvePoints(b).Y
                    iY2 = MyInsideCurvePoints(b + 1).Y
                    InsideLength = InsideLength + (((iX2 - iX1) ^ 2 + (iY2 - iY1) ^ 2) ^ (1 / 2))

                Next

                For b = Graphic.FigureOutsideEndpoints(a) To Graphic.FigureOutsideEndpoints(a + 1) - 1
                    oX1 = MyOutsideCurvePoints(b).X
                    oX2 = MyOutsideCurvePoints(b + 1).X
                    oY1 = MyOutsideCurvePoints(b).Y
                    oY2 = MyOutsideCurvePoints(b + 1).Y
                    OutsideLength = OutsideLength + (((oX2 - oX1) ^ 2 + (oY2 - oY1) ^ 2) ^ (1 / 2))

                Next


                If InsideLength > OutsideLength Then
                    ' CType rounds to the nearest even value on a tie. With an inside length of 10
                    ' and spacing 4, 2.5 becomes 2, so the pairs fall at 0 and 5 with an increment
                    ' of 5.
                    PairCount = CType((InsideLength / Graphic.SatinSpacing), Integer)
                Else
                    PairCount = CType((OutsideLength / Graphic.SatinSpacing), Integer)
                End If
                ' A figure shorter than half the spacing still gets one pair, so the increments
                ' below stay finite.
                If PairCount < 1 Then PairCount = 1


                'loop back assing points

                TotalLengthCounterInc = InsideLength / PairCount
                TotalLengthCounterInc2 = OutsideLength / PairCount
                InsideCovered = 0
                OutsideCovered = 0

                'loop back assing points
                Do
                    ' The point is found at the running total along the full inside list.
                    ' CurrentIndex and Ratio are overwritten but never read. If the total has
                    ' passed the end, ReturnPoint leaves SatinPointArray(0) as it was, so the
                    ' previous point is added again.
                    ReturnPoint(LengthCounter, MyInsideCurvePoints, SatinPointArray(0), CurrentIndex, Ratio)
                    LengthCounter = LengthCounter + TotalLengthCounterInc
                    InsideCovered = InsideCovered + TotalLengthCounterInc
                    Graphic.StichLinePoints.Add(SatinPointArray(0))
                    ' Inside points get True in the fourth argument and outside points in the
                    ' fifth. Both points of a pair share GroupCounter.
                    Graphic.StitchLineInfo.Add(New StitchPointProperties(GroupCounter, 0, False, True, False))

                    ReturnPoint(LengthCounter2, MyOutsideCurvePoints, SatinPointArray(0), CurrentIndex, Ratio)
                    LengthCounter2 = LengthCounter2 + TotalLengthCounterInc2
                    OutsideCovered = OutsideCovered + TotalLengthCounterInc2
                    Graphic.StichLinePoints.Add(SatinPointArray(0))
                    Graphic.StitchLineInfo.Add(New StitchPointProperties(GroupCounter, 0, False, False, True))

                    ' The figure ends once either rail's covered length reaches its figure length.
                    ' In the example, the second pair brings InsideCovered to 10 and the loop
                    ' stops.
                    If InsideCovered >= InsideLength Then Exit Do
                    If OutsideCovered >= OutsideLength Then Exit Do
                    ' GroupCounter is only raised between pairs of the same figure. So the last
                    ' pair of one figure and the first pair of the next carry the same group
                    ' number.
                    GroupCounter = GroupCounter + 1
                Loop

            Catch ex As Exception

            End Try
        Next

        'add another inside point
        SatinPoint = New PointF
        ' Whether or not the graphic is closed, the last inside point and then the last outside
        ' point are appended with group -1.
        SatinPoint.X = MyInsideCurvePoints(MyInsideCurvePoints.Count - 1).X
        SatinPoint.Y = MyInsideCurvePoints(MyInsideCurvePoints.Count - 1).Y
        Graphic.StichLinePoints.Add(SatinPoint)
        Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False))

        'outside second point
        SatinPoint.X = MyOutsideCurvePoints(MyOutsideCurvePoints.Count - 1).X
        SatinPoint.Y = MyOutsideCurvePoints(MyOutsideCurvePoints.Count - 1).Y
        Graphic.StichLinePoints.Add(SatinPoint)
        Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False))

        ' Always True. Failures within a figure are absorbed by the Catch above.
        Return True
    End Function
#End Region

End Class
