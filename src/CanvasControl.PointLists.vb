' Densifies stitch polylines by inserting evenly spaced points wherever two consecutive points are
' at least a stitch apart on either axis. There are three variants: one works on a graphic's point
' list, one on a bare list passed by reference, and one keeps a graphic's parallel per-point
' property list in step while splitting only the early segments. Each variant builds a new list
' and assigns it back through CopyBySerialization. The file also stretches the end of a flattened
' curve, copies settings between graphics, and redistributes points along a line or a single axis
' in place. Load, resize and move all route into PaintMe to redraw the canvas.
Imports System
Imports System.Collections.Generic
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Windows.Forms

Partial Public Class CanvasControl
    Inherits UserControl

    ''' <summary>
    ''' Walks each segment, splits it into ceil(larger absolute axis span / StichSize) pieces, and
    ''' adds every interior cut before the segment's own end point. For example, with StichSize 10
    ''' the segment (0,0)→(25,10) gives 3 pieces and adds (8,3) and (17,7) before (25,10). Interior
    ''' points land on whole numbers, while original points keep their fractional coordinates.
    ''' </summary>
    Public Sub AddStichesToLongLines(ByVal graphic As GraphicOject, ByVal StichSize As Integer)
        Dim tempX As Integer
        Dim tempY As Integer

        Dim FirstX As Integer
        Dim FirstY As Integer
        Dim DeltaX As Integer
        Dim DeltaY As Integer
        Dim SpanX As Integer
        Dim SpanY As Integer
        Dim NumberOfSplits As Integer
        Dim Index As Integer = 1
        Dim Piece As Integer = 1
        Dim NewStitchLine As New List(Of PointF)

        ' The first point is always carried over unchanged. An empty list throws here, and a
        ' one-point list comes back as that single point.
        NewStitchLine.Add(New PointF(graphic.StichLinePoints(0).X, graphic.StichLinePoints(0).Y))

        FirstX = CInt(graphic.StichLinePoints(0).X)
        FirstY = CInt(graphic.StichLinePoints(0).Y)

        For Index = 1 To graphic.StichLinePoints.Count - 1
            DeltaX = CInt(graphic.StichLinePoints(Index).X - graphic.StichLinePoints(Index - 1).X)
            DeltaY = CInt(graphic.StichLinePoints(Index).Y - graphic.StichLinePoints(Index - 1).Y)
            ' The test runs on each axis separately, not on true length. A diagonal step of (9,9)
            ' with StichSize 10 is left whole even though it is about 12.7 long.
            If Math.Abs(DeltaX) >= StichSize OrElse _
                Math.Abs(DeltaY) >= StichSize Then
                FirstX = CInt(graphic.StichLinePoints(Index - 1).X)
                FirstY = CInt(graphic.StichLinePoints(Index - 1).Y)

                SpanX = CInt(graphic.StichLinePoints(Index).X - FirstX)
                SpanY = CInt(graphic.StichLinePoints(Index).Y - FirstY)
                If Math.Abs(SpanX) > Math.Abs(SpanY) Then
                    ' Math.Ceiling returns a Double, which is implicitly converted to Integer
                    ' here.
                    NumberOfSplits = Math.Ceiling(Math.Abs(SpanX) / StichSize)
                Else
                    NumberOfSplits = Math.Ceiling(Math.Abs(SpanY) / StichSize)
                End If

                ' When the larger span equals StichSize exactly, NumberOfSplits is 1 and this loop
                ' adds nothing. In that case the segment stays whole even though it passed the
                ' test above.
                For Piece = 1 To NumberOfSplits - 1
                    ' CInt rounds to nearest with ties to even, and the offset is added to the
                    ' already rounded start. Every inserted point therefore sits on the integer
                    ' grid.
                    tempX = CInt((SpanX) * Piece / NumberOfSplits)

                    tempY = CInt((SpanY) * Piece / NumberOfSplits)
                    NewStitchLine.Add(New PointF(FirstX + tempX, FirstY + tempY))
                Next
            End If
            NewStitchLine.Add(New PointF(graphic.StichLinePoints(Index).X, graphic.StichLinePoints(Index).Y))

            FirstX = CInt(graphic.StichLinePoints(Index).X)
            FirstY = CInt(graphic.StichLinePoints(Index).Y)
        Next

        ' The graphic's list is replaced as a whole, so any other reference to the old list no
        ' longer matches the graphic.
        graphic.StichLinePoints = CopyBySerialization(NewStitchLine)
    End Sub

    ''' <summary>
    ''' Uses the same splitting rule as the graphic overload. Because the list is ByRef, the
    ''' caller's variable is pointed at the rebuilt list rather than having the old list edited.
    ''' </summary>
    Public Sub AddStichesToLongLines(ByRef StichLinePoints As List(Of PointF), ByVal StichSize As Integer)
        Dim tempX As Integer
        Dim tempY As Integer

        Dim FirstX As Integer
        Dim FirstY As Integer
        Dim DeltaX As Integer
        Dim DeltaY As Integer
        Dim SpanX As Integer
        Dim SpanY As Integer
        Dim NumberOfSplits As Integer
        Dim Index As Integer = 1
        Dim Piece As Integer = 1
        Dim NewStitchLine As New List(Of PointF)

        NewStitchLine.Add(New PointF(StichLinePoints(0).X, StichLinePoints(0).Y))

        FirstX = CInt(StichLinePoints(0).X)
        FirstY = CInt(StichLinePoints(0).Y)

        For Index = 1 To StichLinePoints.Count - 1
            DeltaX = CInt(StichLinePoints(Index).X - StichLinePoints(Index - 1).X)
            DeltaY = CInt(StichLinePoints(Index).Y - StichLinePoints(Index - 1).Y)
            If Math.Abs(DeltaX) >= StichSize OrElse _
                Math.Abs(DeltaY) >= StichSize Then
                FirstX = CInt(StichLinePoints(Index - 1).X)
                FirstY = CInt(StichLinePoints(Index - 1).Y)

                SpanX = CInt(StichLinePoints(Index).X - FirstX)
                SpanY = CInt(StichLinePoints(Index).Y - FirstY)
                If Math.Abs(SpanX) > Math.Abs(SpanY) Then
                    NumberOfSplits = Math.Ceiling(Math.Abs(SpanX) / StichSize)
                Else
                    NumberOfSplits = Math.Ceiling(Math.Abs(SpanY) / StichSize)
                End If

                For Piece = 1 To NumberOfSplits - 1
                    tempX = CInt((SpanX) * Piece / NumberOfSplits)

                    tempY = CInt((SpanY) * Piece / NumberOfSplits)
                    NewStitchLine.Add(New PointF(FirstX + tempX, FirstY + tempY))
                Next
            End If
            NewStitchLine.Add(New PointF(StichLinePoints(Index).X, StichLinePoints(Index).Y))

            FirstX = CInt(StichLinePoints(Index).X)
            FirstY = CInt(StichLinePoints(Index).Y)
        Next

        StichLinePoints = CopyBySerialization(NewStitchLine)
    End Sub

    ''' <summary>
    ''' Uses the same splitting rule, but only segments ending before index HowManyPoints are split;
    ''' later ones are copied as they are. StitchLineInfo is rebuilt alongside the points so both
    ''' lists stay the same length. StitchLineInfo must have at least as many entries as there are
    ''' points, or an index error is raised and swallowed.
    ''' </summary>
    Public Sub AddStichesToLongLines(ByVal Graphic As GraphicOject, ByVal StichSize As Integer, ByVal HowManyPoints As Integer)
        Dim tempX As Integer
        Dim tempY As Integer

        Dim FirstX As Integer
        Dim FirstY As Integer
        Dim DeltaX As Integer
        Dim DeltaY As Integer
        Dim SpanX As Integer
        Dim SpanY As Integer
        Dim NumberOfSplits As Integer
        Dim Piece As Integer = 1
        Dim Index As Integer = 1
        Dim NewStitchLine As New List(Of PointF)
        Dim NewStitchLineInfo As New List(Of StitchPointProperties)

        Try

            NewStitchLine.Add(New PointF(Graphic.StichLinePoints.Item(0).X, Graphic.StichLinePoints.Item(0).Y))
            ' The first point keeps its own properties, as every later original point does.
            NewStitchLineInfo.Add(New StitchPointProperties(Graphic.StitchLineInfo(0).SectionID, Graphic.StitchLineInfo(0).StitchType, Graphic.StitchLineInfo(0).IsMiddle, Graphic.StitchLineInfo(0).IsStart, Graphic.StitchLineInfo(0).IsEnd))

            FirstX = CInt(Graphic.StichLinePoints(0).X)
            FirstY = CInt(Graphic.StichLinePoints(0).Y)

            For Index = 1 To Graphic.StichLinePoints.Count - 1
                DeltaX = CInt(Graphic.StichLinePoints(Index).X - Graphic.StichLinePoints(Index - 1).X)
                DeltaY = CInt(Graphic.StichLinePoints(Index).Y - Graphic.StichLinePoints(Index - 1).Y)
                ' With HowManyPoints = 3, the segments ending at indexes 1 and 2 may be split.
                ' From index 3 onward, points are only copied.
                If Index < HowManyPoints Then
                    If Math.Abs(DeltaX) >= StichSize OrElse _
                        Math.Abs(DeltaY) >= StichSize Then
                        FirstX = CInt(Graphic.StichLinePoints(Index - 1).X)
                        FirstY = CInt(Graphic.StichLinePoints(Index - 1).Y)

                        SpanX = CInt(Graphic.StichLinePoints(Index).X - FirstX)
                        SpanY = CInt(Graphic.StichLinePoints(Index).Y - FirstY)
                        If Math.Abs(SpanX) > Math.Abs(SpanY) Then
                            NumberOfSplits = Math.Ceiling(Math.Abs(SpanX) / StichSize)
                        Else
                            NumberOfSplits = Math.Ceiling(Math.Abs(SpanY) / StichSize)
                        End If

                        For Piece = 1 To NumberOfSplits - 1
                            tempX = CInt((SpanX) * Piece / NumberOfSplits)

                            tempY = CInt((SpanY) * Piece / NumberOfSplits)
                            NewStitchLine.Add(New PointF(FirstX + tempX, FirstY + tempY))
                            ' Each inserted point gets fixed properties (-1, 0, all flags False)
                            ' so its entry lines up with the point added just before it.
                            NewStitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False))
                        Next
                    End If
                End If
                NewStitchLine.Add(New PointF(Graphic.StichLinePoints(Index).X, Graphic.StichLinePoints(Index).Y))
                NewStitchLineInfo.Add(New StitchPointProperties(Graphic.StitchLineInfo(Index).SectionID, Graphic.StitchLineInfo(Index).StitchType, Graphic.StitchLineInfo(Index).IsMiddle, Graphic.StitchLineInfo(Index).IsStart, Graphic.StitchLineInfo(Index).IsEnd))

                FirstX = CInt(Graphic.StichLinePoints(Index).X)
                FirstY = CInt(Graphic.StichLinePoints(Index).Y)
            Next

            ' Both lists are assigned only after the loop finishes. An exception inside the loop
            ' therefore leaves the graphic's lists as they were.
            Graphic.StichLinePoints = CopyBySerialization(NewStitchLine)
            Graphic.StitchLineInfo = CopyBySerialization(NewStitchLineInfo)
        Catch ex As Exception
        End Try
    End Sub

    Public Sub AdjustLastPoint(ByVal Length As Single, ByVal MyFlattenCurvePoints As List(Of PointF), ByRef MyPoint As PointF)
        'This is used when converting a curve to a digitized line. 
        'The last point is replaced with one that is Length further. So you go down the line just a little longer. 
        'The length used is the calculated filled length so the filled is either a little short or a little long.

        Dim x1, x2, y1, y2 As Single
        ' Needs at least two points. The input list is only read, and the result comes back
        ' through the ByRef MyPoint.
        Dim Relation, distance As Single
        x1 = MyFlattenCurvePoints(MyFlattenCurvePoints.Count - 2).X
        x2 = MyFlattenCurvePoints(MyFlattenCurvePoints.Count - 1).X
        y1 = MyFlattenCurvePoints(MyFlattenCurvePoints.Count - 2).Y
        y2 = MyFlattenCurvePoints(MyFlattenCurvePoints.Count - 1).Y

        ' Relation scales the last segment so its length becomes distance + Length. For example,
        ' from (0,0) to (3,4) with Length 2, Relation is 1.4 and the new point is (4.2,5.6), which
        ' is 7 from the start. A negative Length pulls the point back toward the start. A
        ' zero-length last segment divides by zero in Single arithmetic.
        distance = ((x2 - x1) ^ 2 + (y2 - y1) ^ 2) ^ 0.5
        Relation = (Length + distance) / distance
        MyPoint.X = x1 + Relation * (x2 - x1)
        MyPoint.Y = y1 + Relation * (y2 - y1)
    End Sub

    ''' <summary>
    ''' Copies the listed settings one by one, including ID and GroupGUID, so the destination takes
    ''' the source's identity and group. The point lists StichLinePoints and StitchLineInfo are not
    ''' among the copied members.
    ''' </summary>
    Public Sub CopyAllParameters(ByVal OriginalGraphic As GraphicOject, ByRef DestinationGraphic As GraphicOject)
        DestinationGraphic.AddStitchesToLines = OriginalGraphic.AddStitchesToLines
        DestinationGraphic.Angle = OriginalGraphic.Angle
        DestinationGraphic.Closed = OriginalGraphic.Closed
        DestinationGraphic.Color = OriginalGraphic.Color
        DestinationGraphic.ColorNumber = OriginalGraphic.ColorNumber
        DestinationGraphic.ConstructionLine = OriginalGraphic.ConstructionLine
        DestinationGraphic.CurveCloseness = OriginalGraphic.CurveCloseness
        DestinationGraphic.EvenSpacing = OriginalGraphic.EvenSpacing
        DestinationGraphic.Filename = OriginalGraphic.Filename
        DestinationGraphic.FillOffsetX = OriginalGraphic.FillOffsetX
        DestinationGraphic.FillOffsetY = OriginalGraphic.FillOffsetY
        DestinationGraphic.FillState = OriginalGraphic.FillState
        DestinationGraphic.GroupGUID = OriginalGraphic.GroupGUID
        DestinationGraphic.Hide = OriginalGraphic.Hide
        DestinationGraphic.ID = OriginalGraphic.ID
        DestinationGraphic.LockAtEnd = OriginalGraphic.LockAtEnd
        DestinationGraphic.LockAtStart = OriginalGraphic.LockAtStart
        DestinationGraphic.PatternAuto = OriginalGraphic.PatternAuto
        DestinationGraphic.PatternCount = OriginalGraphic.PatternCount
        DestinationGraphic.PatternIncX = OriginalGraphic.PatternIncX
        DestinationGraphic.PatternIncY = OriginalGraphic.PatternIncY
        DestinationGraphic.PatternOffset = OriginalGraphic.PatternOffset
        DestinationGraphic.PatternScale = OriginalGraphic.PatternScale
        DestinationGraphic.ProgHeight = OriginalGraphic.ProgHeight
        DestinationGraphic.ProgOffset = OriginalGraphic.ProgOffset
        DestinationGraphic.ProgRandom = OriginalGraphic.ProgRandom
        DestinationGraphic.ProgWidth = OriginalGraphic.ProgWidth
        DestinationGraphic.SatinEditType = OriginalGraphic.SatinEditType
        DestinationGraphic.SatinManual = OriginalGraphic.SatinManual
        DestinationGraphic.SatinSpacing = OriginalGraphic.SatinSpacing
        DestinationGraphic.SatinSpacingSide = OriginalGraphic.SatinSpacingSide
        DestinationGraphic.SatinWidthInside = OriginalGraphic.SatinWidthInside
        DestinationGraphic.SatinWidthOutside = OriginalGraphic.SatinWidthOutside
        DestinationGraphic.Spacing = OriginalGraphic.Spacing
        DestinationGraphic.StichLength = OriginalGraphic.StichLength
        DestinationGraphic.Taper = OriginalGraphic.Taper
        DestinationGraphic.TypeOfStichLine = OriginalGraphic.TypeOfStichLine
    End Sub

    ''' <summary>
    ''' Changes the list's elements directly, and the caller sees this because the list is a shared
    ''' reference even though it is passed ByVal. Any other Type value leaves the points untouched.
    ''' Errors, such as an empty list, are swallowed.
    ''' </summary>
    Public Sub EvenlySpacePoints(ByVal MyPoints As List(Of PointF), ByVal Type As String)
        'All (evenly spaces all points), Horizontal or Vertical (changes a single direction to get more even spacing)
        Try
            Dim x1, x2, y1, y2 As Single
            Dim distance, IntervalDistance As Single
            Select Case Type
                Case "All"
                    x1 = MyPoints(0).X
                    x2 = MyPoints(MyPoints.Count - 1).X
                    y1 = MyPoints(0).Y
                    y2 = MyPoints(MyPoints.Count - 1).Y

                    distance = ((x2 - x1) ^ 2 + (y2 - y1) ^ 2) ^ 0.5
                    ' IntervalDistance * Index / distance reduces to Index / (Count - 1), so the
                    ' points land on the straight line between the first and last points. For
                    ' example, three points with ends (0,0) and (10,0) become (0,0), (5,0),
                    ' (10,0). If the ends coincide, the 0/0 makes every coordinate NaN.
                    IntervalDistance = distance / (MyPoints.Count - 1)
                    For Index As Integer = 0 To MyPoints.Count - 1
                        MyPoints(Index) = New PointF(x1 + (IntervalDistance * Index / distance) * (x2 - x1), y1 + (IntervalDistance * Index / distance) * (y2 - y1))
                    Next
                Case "Vertical"
                    y1 = MyPoints(0).Y
                    y2 = MyPoints(MyPoints.Count - 1).Y

                    ' Only Y is redistributed and each X is kept. The distance is signed, so the
                    ' spacing follows the direction from the first point to the last.
                    distance = y2 - y1
                    IntervalDistance = distance / (MyPoints.Count - 1)
                    For Index As Integer = 0 To MyPoints.Count - 1
                        MyPoints(Index) = New PointF(MyPoints(Index).X, y1 + (IntervalDistance * Index))
                    Next
                Case "Horizontal"
                    x1 = MyPoints(0).X
                    x2 = MyPoints(MyPoints.Count - 1).X

                    ' This is the mirror of Vertical: X is spread evenly between the end X values
                    ' and each Y stays as it was.
                    distance = x2 - x1
                    IntervalDistance = distance / (MyPoints.Count - 1)
                    For Index As Integer = 0 To MyPoints.Count - 1
                        MyPoints(Index) = New PointF(x1 + (IntervalDistance * Index), MyPoints(Index).Y)
                    Next
            End Select
        Catch ex As Exception
        End Try
    End Sub

    Private Sub CanvasControl_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' The canvas origin starts at the control's centre, using its size at load time.
        CanvasStartX = CSng(Width / 2)
        CanvasStartY = CSng(Height / 2)

        ' This top-form call runs before the first paint, so whatever it adds is drawn by the
        ' PaintMe that follows.
        StartUp.MyTopForm.DoneDrawingAddGraphicToList()

        PaintMe()

    End Sub

    Private Sub CanvasControl_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
        ' Any size change triggers a full redraw of the objects.
        PaintMe()

    End Sub

    Private Sub CanvasControl_Move(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Move
        PaintMe()
    End Sub

    ''' <summary>
    ''' This is the single entry point for repainting. Exceptions from RedrawJustObjects are
    ''' swallowed so that the load, resize and move handlers never fail because of drawing.
    ''' </summary>
    Public Sub PaintMe()
        Try

            RedrawJustObjects()
        Catch ex As Exception
        End Try
    End Sub

End Class
