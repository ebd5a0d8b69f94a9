' Turns a drawn graphic into stitch points according to the kind named in its TypeOfStichLine. It
' writes them to StichLinePoints with StitchLineInfo entries beside them, or, for cutwork, to
' needle children chosen by direction. CreateTheStiches first flattens MainPathFlattened; the
' cutwork, FillPattern and Fill kinds finish inside that first selection, and the rest fall
' through to a shared walk that steps along the flattened points, may then repeat the result back
' and forth, and may add underlay and lock stitches. Fill turns its region by Angle, cuts it into
' columns and sections, orders and joins the sections with OrderPointColSectionList and both
' GroupColSectionList overloads, and turns the stitches back at the end. MakeSatinRails builds a
' satin's two rail children with OffsetPoints and EdgeDirection, GetBoundingBox gives the fill its
' turning centre and box, and ScaleOnlyThisGraphic scales letter parts for lettering.
Imports System.Security.Cryptography
Imports System.Drawing.Drawing2D

Partial Public Class CanvasControl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Works on Graphic in place, and what it produces depends on TypeOfStichLine. When the
    ''' flattened path has points, the graphic's StichLinePoints and StitchLineInfo are cleared and
    ''' refilled for the line, pattern, lettering, satin and fill kinds. Cutwork leaves them alone
    ''' and fills freshly made needle children instead. Cutwork, FillPattern and Fill leave through
    ''' Exit Sub inside the first selection, so they never reach the shared path walk, the repeat
    ''' expansion or the final underlay step.
    ''' </summary>
    Public Sub CreateTheStiches(ByRef Graphic As GraphicOject)
        ' StichLength starts as the graphic's value but is not kept. The line kinds replace it
        ' with the length stretched to fit the path, and the pattern and lettering walks overwrite
        ' it with each step's X distance. PatternCount counts finished pattern repeats in the walk
        ' and is separate from Graphic.PatternCount, the number of repeats wanted.
        Dim StichLength As Single = Graphic.StichLength, PatternCount As Integer = 0
        ' Angle is filled by ReturnPoint along with each point and is passed on to
        ' RotatePointArray. oldY remembers the last grid row hit in FillPattern.
        Dim Angle As Single, oldY As Integer
        Dim ThisAngle As Single
        ' Pts(0) carries the point found on the path and Pts(1) a point derived from it, and the
        ' pair is passed together to RotatePointArray with the path angle. AllPoints is the
        ' working list of flattened points that the walk steps along.
        Dim Pts(1) As PointF, AllPoints As New List(Of PointF)
        ' Translate(0, 0) and Scale(1, 1) leave the matrix as the identity, so Flatten only
        ' replaces curves with line segments and moves nothing. Flatten's second argument is the
        ' flatness: the smaller it is, the closer and more numerous the segments. Lettering
        ' (0.001) is therefore flattened finest and the plain line kinds (1) coarsest.
        Dim CentreMatrix As New System.Drawing.Drawing2D.Matrix()
        CentreMatrix.Translate(0, 0)
        CentreMatrix.Scale(1, 1)
        ' The first selection sets how finely each kind is flattened. Flatten changes
        ' MainPathFlattened itself, and the later walk reads its points. Cutwork, FillPattern and
        ' Fill do all their work inside their own case.
        Select Case Graphic.TypeOfStichLine
            Case "StitchPattern"
                Graphic.MainPathFlattened.Flatten(CentreMatrix, 0.005)
            Case "Lettering"
                Graphic.MainPathFlattened.Flatten(CentreMatrix, 0.001)
            Case "Satin"
                Graphic.MainPathFlattened.Flatten(CentreMatrix, Graphic.CurveCloseness)
            Case "Cutwork"
                Dim CutDistance As Integer = 0
                Dim CuttingLineDistance As Integer = 0
                Dim CutTabSpacingCount As Integer = 0
                ' Every child of a cutwork graphic is removed, so each run rebuilds the needle
                ' children from nothing and the points of an earlier run do not pile up.
                Graphic.ChildGraphic.Clear()
                Graphic.MainPathFlattened.Flatten(CentreMatrix, 0.005)
                ' The walk needs a List so that a closing point can be appended for a closed
                ' figure.
                AllPoints = CopyBySerialization(Graphic.MainPathFlattened.PathData.Points).ToList()
                ' A closed figure is walked back to its first point unless it already ends there.
                If Graphic.Closed AndAlso AllPoints.LastOrDefault <> AllPoints.FirstOrDefault Then AllPoints.Add(AllPoints(0))
                ' The needle children are made in a fixed order that the index numbers below rely
                ' on: with two needles Item(0) is red and Item(1) gold, and with four, green is
                ' Item(2) and blue Item(3). For any other NumberOfCutters no child is made.
                ' Because the selections below match the same two strings, no point is then added
                ' to a child that is not there.
                Select Case Graphic.NumberOfCutters
                    Case "2 Cutwork Needles"
                        Graphic.ChildGraphic.Add(New GraphicOject)
                        ' Each new child is initialised before its colour is set and before the
                        ' loop adds points to its StichLinePoints and StitchLineInfo.
                        Graphic.ChildGraphic.Last.InitializeComponents()
                        Graphic.ChildGraphic.Last.Color = Color.Red
                        Graphic.ChildGraphic.Add(New GraphicOject)
                        Graphic.ChildGraphic.Last.InitializeComponents()
                        Graphic.ChildGraphic.Last.Color = Color.Gold
                    Case "4 Cutwork Needles"
                        Graphic.ChildGraphic.Add(New GraphicOject)
                        Graphic.ChildGraphic.Last.InitializeComponents()
                        Graphic.ChildGraphic.Last.Color = Color.Red
                        Graphic.ChildGraphic.Add(New GraphicOject)
                        Graphic.ChildGraphic.Last.InitializeComponents()
                        Graphic.ChildGraphic.Last.Color = Color.Gold
                        Graphic.ChildGraphic.Add(New GraphicOject)
                        Graphic.ChildGraphic.Last.InitializeComponents()
                        Graphic.ChildGraphic.Last.Color = Color.Green
                        Graphic.ChildGraphic.Add(New GraphicOject)
                        Graphic.ChildGraphic.Last.InitializeComponents()
                        Graphic.ChildGraphic.Last.Color = Color.Blue
                End Select
                ' CutDistance is where the next point is taken. CuttingLineDistance is how far the
                ' current run of kept points has gone, and CutTabSpacingCount is how far the
                ' current run of skipped points has gone. All three restart at zero on each call.
                CutDistance = 0
                CutTabSpacingCount = 0
                CuttingLineDistance = 0
                ' CutDistance is passed where the other walks pass a distance along the path, and it
                ' grows by CutterSpacing each pass. The loop ends when ReturnPoint returns False.
                ' ThisAngle receives the value the needle choice is made on.
                Do While ReturnPoint(CutDistance, ThisAngle, AllPoints, Pts(0))
                    ' The distance advances after ReturnPoint has filled Pts(0). The first point
                    ' is therefore taken at distance 0, and each following one a CutterSpacing
                    ' further on.
                    CutDistance += Graphic.CutterSpacing
                    ' Negative angles are brought into 0 to 360 so that they meet the Case ranges
                    ' below. For example, -45 becomes 315, which lies in 292.5 To 337.5 and goes
                    ' to Item(0).
                    If ThisAngle < 0 Then ThisAngle += 360
                    'Cutwork
                    If Graphic.TabSize = 0 Then
                        ' With no TabSize every point is kept, so the outline is cut without gaps.
                        ' With two needles both children get the same point, so each of them
                        ' follows the whole outline.
                        Select Case Graphic.NumberOfCutters
                            Case "2 Cutwork Needles"
                                Graphic.ChildGraphic.Item(0).StichLinePoints.Add(Pts(0))
                                Graphic.ChildGraphic.Item(0).StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False))
                                Graphic.ChildGraphic.Item(1).StichLinePoints.Add(Pts(0))
                                Graphic.ChildGraphic.Item(1).StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False))
                            Case "4 Cutwork Needles"
                                ' Select Case takes the first clause that matches, so a boundary
                                ' angle goes to the earlier clause: 157.5 and 337.5 go to Item(0),
                                ' 22.5 and 202.5 to Item(1), and 67.5 to Item(2). A direction and
                                ' its reverse share a needle: 45 and 225 both go to Item(2), 90
                                ' and 270 to Item(3), and 0 and 180 to Item(1). An angle above 360
                                ' matches no clause, so no needle gets that point.
                                Select Case ThisAngle
                                    Case 112.5 To 157.5, 292.5 To 337.5 ' Red
                                        Graphic.ChildGraphic.Item(0).StichLinePoints.Add(Pts(0))
                                        Graphic.ChildGraphic.Item(0).StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False))
                                    Case 0 To 22.5, 337.5 To 360, 157.5 To 202.5
                                        Graphic.ChildGraphic.Item(1).StichLinePoints.Add(Pts(0))
                                        Graphic.ChildGraphic.Item(1).StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False))
                                    Case 22.5 To 67.5, 202.5 To 247.5
                                        Graphic.ChildGraphic.Item(2).StichLinePoints.Add(Pts(0))
                                        Graphic.ChildGraphic.Item(2).StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False))
                                    Case 67.5 To 112.5, 247.5 To 292.5
                                        Graphic.ChildGraphic.Item(3).StichLinePoints.Add(Pts(0))
                                        Graphic.ChildGraphic.Item(3).StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False))
                                End Select

                        End Select
                    Else
                        ' With a tab size, points are kept while the run is shorter than
                        ' CutLineLength and skipped for the gap that follows. Take CutterSpacing
                        ' 2, CutLineLength 10 and TabSize 4. Points at run distances 0, 2, 4, 6
                        ' and 8 are kept. The next three positions are skipped: the gap count
                        ' reaches 2, then 4, then 6, which is above 4 and resets both counters.
                        ' The run distance is then raised to 2 at once, so later runs keep four
                        ' points.
                        If CuttingLineDistance < Graphic.CutLineLength Then
                            Select Case Graphic.NumberOfCutters
                                Case "2 Cutwork Needles"
                                    Graphic.ChildGraphic.Item(0).StichLinePoints.Add(Pts(0))
                                    Graphic.ChildGraphic.Item(0).StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False))
                                    Graphic.ChildGraphic.Item(1).StichLinePoints.Add(Pts(0))
                                    Graphic.ChildGraphic.Item(1).StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False))
                                Case "4 Cutwork Needles"
                                    Select Case ThisAngle
                                        Case 112.5 To 157.5, 292.5 To 337.5 ' Red
                                            Graphic.ChildGraphic.Item(0).StichLinePoints.Add(Pts(0))
                                            Graphic.ChildGraphic.Item(0).StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False))
                                        Case 0 To 22.5, 337.5 To 360, 157.5 To 202.5
                                            Graphic.ChildGraphic.Item(1).StichLinePoints.Add(Pts(0))
                                            Graphic.ChildGraphic.Item(1).StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False))
                                        Case 22.5 To 67.5, 202.5 To 247.5
                                            Graphic.ChildGraphic.Item(2).StichLinePoints.Add(Pts(0))
                                            Graphic.ChildGraphic.Item(2).StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False))
                                        Case 67.5 To 112.5, 247.5 To 292.5
                                            Graphic.ChildGraphic.Item(3).StichLinePoints.Add(Pts(0))
                                            Graphic.ChildGraphic.Item(3).StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False))
                                    End Select
                            End Select
                        Else
                            ' Inside a gap, CutTabSpacingCount grows by one spacing per skipped
                            ' point. Only a count above TabSize ends the gap; a count equal to it
                            ' does not.
                            CutTabSpacingCount += Graphic.CutterSpacing
                            If CutTabSpacingCount > Graphic.TabSize Then
                                CutTabSpacingCount = 0
                                CuttingLineDistance = 0
                            End If
                        End If
                        ' This runs on every tab pass, including the pass that resets, so a new
                        ' run starts one spacing in rather than at zero.
                        CuttingLineDistance += Graphic.CutterSpacing
                    End If
                Loop
                ' Cutwork never reaches the shared walk, underlay or lock stitches; its output is
                ' only in the needle children.
                Exit Sub
            Case "FillPattern"
                ' OutlinePen is replaced on each call. Widen turns MainPathFlattened into the
                ' outline of a 0.05-wide stroke along the drawing. The IsVisible test below
                ' therefore holds only for grid points inside that thin band, not for the area the
                ' drawing encloses.
                OutlinePen = New Pen(Brushes.Yellow, 0.05)
                Graphic.MainPathFlattened.Widen(OutlinePen)
                Graphic.StichLinePoints.Clear()
                Graphic.StitchLineInfo.Clear()
                Dim R As New Random()
                ' A zero-sized grid gives an empty stitch list, since the lists were cleared just
                ' above.
                If Graphic.ProgWidth = 0 Or Graphic.ProgHeight = 0 Then Exit Sub
                Dim ColumnShift As Object, NewY As Single
                ' With FillState "Auto", the pattern points are rebuilt from the drawing on a grid
                ' of whole units. Any other state keeps StichObjectPoints as they are and only
                ' tiles them below.
                If Graphic.FillState = "Auto" Then
                    Graphic.StichObjectPoints.Clear()
                    ' oldY starts far below any row, so j - 1 (at least -1) cannot equal it, and
                    ' the first hit in a column makes a point.
                    oldY = -Graphic.ProgHeight - 10
                    For i = 0 To Graphic.ProgWidth - 1
                        If Not Graphic.ProgOffset = 0 Then
                            If Graphic.ProgRandom Then
                                ' A random shift is spread evenly between -ProgOffset/2 and
                                ' +ProgOffset/2. With ProgOffset 4, each column moves by some
                                ' amount from -2 to just under 2.
                                ColumnShift = (-Graphic.ProgOffset / 2) + (R.NextDouble() * Graphic.ProgOffset)
                            Else
                                ' Without randomness, odd columns are shifted by the whole
                                ' ProgOffset and even columns stay put, which staggers
                                ' neighbouring columns.
                                If Misc.IsOdd(i) Then ColumnShift = Graphic.ProgOffset Else ColumnShift = 0
                            End If
                        Else
                            ColumnShift = 0
                        End If
                        For j = 0 To Graphic.ProgHeight - 1
                            If Graphic.MainPathFlattened.IsVisible(New PointF(i, j)) Then
                                ' Only the first row of each run of hit rows makes a point,
                                ' because oldY holds the previous hit row. Hits at rows 3, 4, 5
                                ' and 9 give points for rows 3 and 9, each moved by the column's
                                ' shift.
                                If Not oldY = j - 1 Then
                                    NewY = j + ColumnShift
                                    ' The shifted point is clamped to the grid's rows, 0 through
                                    ' ProgHeight - 1.
                                    If NewY > Graphic.ProgHeight - 1 Then NewY = Graphic.ProgHeight - 1
                                    If NewY < 0 Then NewY = 0
                                    Graphic.StichObjectPoints.Add(New PointF(i, NewY))
                                End If
                                ' oldY is updated on every hit, so a run is followed row by row to
                                ' its end.
                                oldY = j
                            End If
                        Next
                        ' Resetting between columns keeps a run in one column from continuing into
                        ' the next.
                        oldY = -Graphic.ProgHeight - 10
                    Next
                End If
                ' Each pattern point is copied into a 5 by 5 block of cells spaced one grid width
                ' and height apart, from two cells before the point to two cells after it. With
                ' ProgWidth 10 the X offsets are -20, -10, 0, 10 and 20. One pattern point
                ' therefore gives 25 stitch points, and all of them are written before the next
                ' pattern point starts.
                For Each ObjectPoint In Graphic.StichObjectPoints
                    For x = -2 * Graphic.ProgWidth To 2 * Graphic.ProgWidth Step Graphic.ProgWidth
                        For y = -2 * Graphic.ProgHeight To 2 * Graphic.ProgHeight Step Graphic.ProgHeight
                            Graphic.StichLinePoints.Add(New PointF(ObjectPoint.X + x, ObjectPoint.Y + y))
                            Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False))
                        Next
                    Next
                Next
                ' FillPattern finishes here, with no underlay or lock stitches.
                Exit Sub

            Case "Fill"
                ' Added parts are unioned before holes are applied, so a hole also cuts through
                ' added parts. Exclude removes a hole's overlap with the region, and any part of a
                ' hole outside the region stays unfilled.
                Dim FillRegion As Region = New Region(Graphic.MainPathFlattened)
                ' Both arrays have five entries because GetBoundingBox writes the centre into
                ' index 0 and the four corners into 1 to 4.
                Dim PathExtent(4) As PointF
                Dim PathExtentRotated(4) As PointF
                Dim ScreenMatrix As New Drawing2D.Matrix
                Dim CurrentTime As Integer
                ' GetTickCount readings only build the timing text in DiffTimes.
                ' Scale is prepended, so a point is zoomed before it is offset: zoom 2 and start
                ' (10, 5) map (3, 4) to (16, 13). This matrix is used only on the handles of the
                ' section start paths created below.
                ScreenMatrix.Translate(CanvasStartX, CanvasStartY)
                ScreenMatrix.Scale(CurrentZoomValue, CurrentZoomValue)
                Graphic.StichLinePoints.Clear()
                Graphic.StitchLineInfo.Clear()
                Dim Child As GraphicOject
                If Graphic.ChildGraphic.Count > 0 Then
                    For c = 0 To Graphic.ChildGraphic.Count - 1
                        Child = Graphic.ChildGraphic(c)
                        If Child.IsAdded Then
                            Dim cut As New Region(Child.MainPathFlattened)
                            FillRegion.Union(cut)
                        End If
                    Next
                    For c = 0 To Graphic.ChildGraphic.Count - 1
                        Child = Graphic.ChildGraphic(c)
                        If Child.IsHole Then
                            Dim cut As New Region(Child.MainPathFlattened)
                            FillRegion.Exclude(cut)
                        End If
                    Next
                End If
                ' PathExtent is the box of the shape as drawn. Its centre, PathExtent(0), is the
                ' pivot both for turning the region now and for turning the stitches back at the
                ' end.
                GetBoundingBox(Graphic, PathExtent)
                Dim RotatePath As New Drawing2D.Matrix
                ' The region is turned by Angle so that the columns, which run straight down in
                ' the turned frame, lie at that angle on the drawing. All column points below stay
                ' in the turned frame until the final turn by -Angle.
                RotatePath.RotateAt(Graphic.Angle, PathExtent(0))
                FillRegion.Transform(RotatePath)
                ' PathExtentRotated is the box of the turned shape, one unit larger on each side.
                ' Columns run from its left edge (1).X to its right edge (2).X, and each column's
                ' rows run from (1).Y down to (4).Y.
                GetBoundingBox(Graphic, PathExtentRotated, Graphic.Angle)
                CurrentTime = GetTickCount()
                Dim ColumnList As New List(Of PointColumn)
                Dim PointCount As Integer = 0
                ' The pattern grid's bounds are read with GetLength when wrapping, so the grid can
                ' be whatever size Open leaves in it.
                Dim PatternGrid(0, 0) As Boolean
                Dim GradientGraphic As GraphicOject = New GraphicOject()
                ' PatternOpenedOK covers Filename loaded into PatternGrid, the on/off grid tiled
                ' over the columns. GradientOpenedOK covers GradientFilename loaded as a shape
                ' whose curve sets the column spacing.
                Dim PatternOpenedOK As Boolean = StartUp.MyTopForm.Open(Graphic.Filename, PatternGrid)
                Dim GradientOpenedOK As Boolean = StartUp.MyTopForm.Open(Graphic.GradientFilename, GradientGraphic)
                ' The pattern is read from its grid starting at column FillOffsetX and row
                ' FillOffsetY.
                Dim PatternX As Integer = Graphic.FillOffsetX
                Dim PatternY As Integer = Graphic.FillOffsetY
                ' A zero Spacing is set to 2 on the graphic itself, so the column loop below moves
                ' on. A SpacingMax below Spacing becomes twice Spacing; for example, Spacing 3
                ' with SpacingMax 1 gives 6.
                If Graphic.Spacing = 0 Then Graphic.Spacing = 2
                If Graphic.SpacingMax < Graphic.Spacing Then Graphic.SpacingMax = 2 * Graphic.Spacing
                Dim ThisSpacing As Single = Graphic.Spacing
                Dim GradientPoints As New List(Of PointF), MaxY As Single = 0, GradientRatio As Single
                Dim GradientPoint As PointF
                Dim GradientDistance As Single, GradientWidth As Single = 0
                ' The gradient curve is built and flattened as a separate graphic, and its
                ' flattened points are sampled by X distance to set each column's spacing.
                If GradientOpenedOK Then
                    CreatePaths(GradientGraphic)
                    Dim GradientPartFlat As New Drawing.Drawing2D.Matrix
                    GradientPartFlat.Scale(1, 1)
                    GradientPartFlat.Translate(0, 0)
                    GradientGraphic.MainPathFlattened.Flatten(GradientPartFlat, 0.005)
                    GradientPoints = CopyBySerialization(GradientGraphic.MainPathFlattened.PathData.Points).ToList()
                    ' GradientWidth sums X steps, which equals the curve's total X span. MaxY is
                    ' the largest height, measured as -Y. The last point is checked after the
                    ' loop.
                    For Points = 1 To GradientPoints.Count - 1
                        GradientWidth += GradientPoints(Points).X - GradientPoints(Points - 1).X
                        If MaxY <= -GradientPoints(Points - 1).Y Then MaxY = -GradientPoints(Points - 1).Y
                    Next
                    If MaxY <= -GradientPoints(GradientPoints.Count - 1).Y Then MaxY = -GradientPoints(GradientPoints.Count - 1).Y

                    ' GradientRatio maps the fill's width onto the curve's width. A curve 200 wide
                    ' over a fill 400 wide gives 0.5, so a column 100 units past the fill's left
                    ' edge reads the curve 50 units along.
                    GradientRatio = GradientWidth / (PathExtentRotated(2).X - PathExtentRotated(1).X)
                End If
                Dim Distance As Single = PathExtentRotated(1).X
                Do
                    If GradientOpenedOK Then
                        GradientDistance = GradientRatio * (Distance - PathExtentRotated(1).X)
                        ' ReturnPointXLength fills GradientPoint with the curve point at that X
                        ' distance, and the curve's height there is -GradientPoint.Y.
                        ReturnPointXLength(GradientDistance, GradientPoints, GradientPoint)
                        ' Height 100 gives Spacing and height MaxY gives SpacingMax, on a straight
                        ' line between them and beyond. With Spacing 2, SpacingMax 6 and MaxY 300,
                        ' height 200 gives 100 * 4 / 200 + 2 = 4. A height of zero or less makes
                        ' the spacing 0.
                        ThisSpacing = ((-GradientPoint.Y - 100) * (Graphic.SpacingMax - Graphic.Spacing) / (MaxY - 100)) + Graphic.Spacing
                        If -GradientPoint.Y <= 0 Then ThisSpacing = 0
                    Else
                        ThisSpacing = Graphic.Spacing
                    End If
                    ' A spacing of zero or less makes no column. The loop still moves on by
                    ' Spacing, so it reaches the right edge.
                    If ThisSpacing > 0 Then
                        ColumnList.Add(New PointColumn)
                        ColumnList.Last.ColumnSpacing = ThisSpacing
                        ' j steps by one unit, so a column holds one point per whole unit from the
                        ' box's top to its bottom. Each point starts in section 0 and is given an
                        ' on/off flag in Pattern.
                        For j = PathExtentRotated(1).Y To PathExtentRotated(4).Y
                            ColumnList.Last.Points.Add(New PointF(Distance, j))
                            ColumnList.Last.Section.Add(0)
                            If PatternOpenedOK Then
                                ' With a pattern grid, the flag is the grid cell at column
                                ' PatternX, row PatternY.
                                If PatternGrid(PatternX, PatternY) Then
                                    ColumnList.Last.Pattern.Add(True)
                                Else
                                    ColumnList.Last.Pattern.Add(False)
                                End If
                                ' PatternY moves by PatternIncY each row and goes back to 0 once
                                ' it passes the last row, rather than to the remainder. With 5
                                ' rows and PatternIncY 2, the rows read are 0, 2, 4, 0, 2, 4.
                                PatternY += Graphic.PatternIncY
                                If PatternY > (PatternGrid.GetLength(1) - 1) Then PatternY = 0
                            Else
                                ' Without a grid, every StichLength-th point is on. PointCount is
                                ' not reset between columns, so the phase carries over and
                                ' neighbouring columns are staggered. With StichLength 3 and 10
                                ' points per column, the first column is on at indexes 2, 5 and 8,
                                ' and the next column is first on at index 1.
                                PointCount += 1
                                If PointCount >= (Graphic.StichLength) Then
                                    PointCount = 0
                                    ColumnList.Last.Pattern.Add(True)
                                Else
                                    ColumnList.Last.Pattern.Add(False)
                                End If
                            End If

                        Next
                        ' After each column, the grid column advances by PatternIncX with the same
                        ' wrap to 0, and the row goes back to 0. Only the first column therefore
                        ' starts at FillOffsetY.
                        PatternX += Graphic.PatternIncX
                        If PatternX > (PatternGrid.GetLength(0) - 1) Then PatternX = 0
                        PatternY = 0
                        ' The next column lies this column's spacing to the right, so a gradient
                        ' changes the gap after each column.
                        Distance += ThisSpacing
                    Else
                        Distance += Graphic.Spacing
                    End If
                Loop Until Distance >= PathExtentRotated(2).X
                ' DiffTimes gathers the elapsed tick counts of each stage as text.
                DiffTimes = "Add Point col " & GetTickCount() - CurrentTime & ":"
                CurrentTime = GetTickCount()

                ' Each column is split into sections, the runs of consecutive points inside the
                ' fill region, numbered 1, 2 and so on from the top; points outside get 0. The
                ' start and end index lists get one entry per run, in run order, so run k uses
                ' entry k - 1. For example, inside rows 3 to 6 and 8 to 9 give sections 1 and 2,
                ' starts [3, 8], ends [6, 9] and TotalSections 2.
                Dim Belongs As Boolean = False, Section As Integer = 0, MaxSection As Integer = 0
                For i = 0 To ColumnList.Count - 1
                    Section = 0
                    Belongs = False
                    For j = 0 To ColumnList(i).Points.Count - 1
                        If FillRegion.IsVisible(ColumnList(i).Points(j)) Then
                            If Not Belongs Then
                                Section += 1
                                If Section > MaxSection Then MaxSection = Section
                                Belongs = True
                                ColumnList(i).ColumnStartPointIndex.Add(j)
                            End If
                            ColumnList(i).Section(j) = Section
                        Else
                            ColumnList(i).Section(j) = 0
                            If Belongs Then
                                Belongs = False
                                ColumnList(i).ColumnEndPointIndex.Add(j - 1)
                            End If
                        End If
                    Next
                    ' A run still open at the column's last point ends there.
                    If Belongs Then ColumnList(i).ColumnEndPointIndex.Add(ColumnList(i).Points.Count - 1)
                    ColumnList(i).TotalSections = Section
                Next
                DiffTimes = DiffTimes & "Is Vis " & GetTickCount() - CurrentTime & ":"
                CurrentTime = GetTickCount()
                ' Sections become groups (PointColumnGroup), each sewn as one piece. Consecutive
                ' columns with the same section count share a set of groups. When the count
                ' changes, a fresh set of TotalSections groups is added at the end of the list and
                ' Column starts again, so a column with no sections breaks the run.
                Dim LastTotalSections As Integer = 0, Column As Integer = 0
                Dim PointColSectList As New List(Of PointColumnGroup)
                Dim NewItem As Integer, SectionNumber As Integer

                For i = 0 To ColumnList.Count - 1
                    If Not (LastTotalSections = ColumnList(i).TotalSections) Then
                        LastTotalSections = ColumnList(i).TotalSections
                        For j = 1 To ColumnList(i).TotalSections
                            PointColSectList.Add(New PointColumnGroup)
                        Next
                        Column = 0
                    End If
                    ' Column is this column's position within the current run, counted from 1. A
                    ' group gets a new PointColumn only when it holds fewer columns than that, so
                    ' each column adds one PointColumn to each of its groups.
                    Column += 1
                    ' Odd-indexed columns are walked top to bottom and even ones bottom to top.
                    ' Consecutive columns of a group are therefore sewn in alternating directions,
                    ' and each begins near where the last one ended.
                    If Misc.IsOdd(i) Then
                        For j = 0 To ColumnList(i).Points.Count - 1
                            SectionNumber = ColumnList(i).Section(j)
                            If Not SectionNumber = 0 Then
                                ' Section s of a column with TotalSections n goes into the s-th of
                                ' the last n groups. With 5 groups and n = 2, section 1 goes to
                                ' group 3 and section 2 to group 4.
                                NewItem = (PointColSectList.Count - (ColumnList(i).TotalSections - SectionNumber) - 1)
                                If PointColSectList(NewItem).Columns.Count < Column Then
                                    PointColSectList(NewItem).Columns.Add(New PointColumn)
                                    PointColSectList(NewItem).Columns.Last.ColumnSpacing = ColumnList(i).ColumnSpacing
                                End If
                                ' ColumnStartPoint and ColumnEndPoint record the top and bottom
                                ' points of the run whatever the pattern says.
                                If ColumnList(i).ColumnStartPointIndex(SectionNumber - 1) = j Then
                                    PointColSectList(NewItem).Columns.Last.ColumnStartPoint = New PointF(ColumnList(i).Points(j).X, ColumnList(i).Points(j).Y)
                                End If
                                If ColumnList(i).ColumnEndPointIndex(SectionNumber - 1) = j Then
                                    PointColSectList(NewItem).Columns.Last.ColumnEndPoint = New PointF(ColumnList(i).Points(j).X, ColumnList(i).Points(j).Y)
                                End If
                                ' Pattern-on points are kept. Of the off points, the one where the
                                ' walk leaves the run (the bottom, on a downward walk) is kept, so
                                ' each column ends on the run's boundary point. The point where
                                ' the walk enters the run is also kept unless SoftFillEdge is set.
                                If ColumnList(i).Pattern(j) Then
                                    PointColSectList(NewItem).Columns.Last.Points.Add(New PointF(ColumnList(i).Points(j).X, ColumnList(i).Points(j).Y))
                                    PointColSectList(NewItem).SectionNumber = ColumnList(i).Section(j)
                                Else
                                    If Not Graphic.SoftFillEdge Then
                                        If ColumnList(i).ColumnStartPointIndex(SectionNumber - 1) = j Then
                                            PointColSectList(NewItem).Columns.Last.Points.Add(New PointF(ColumnList(i).Points(j).X, ColumnList(i).Points(j).Y))
                                            PointColSectList(NewItem).SectionNumber = ColumnList(i).Section(j)
                                        End If
                                    End If
                                    If ColumnList(i).ColumnEndPointIndex(SectionNumber - 1) = j Then
                                        PointColSectList(NewItem).Columns.Last.Points.Add(New PointF(ColumnList(i).Points(j).X, ColumnList(i).Points(j).Y))
                                        PointColSectList(NewItem).SectionNumber = ColumnList(i).Section(j)
                                    End If
                                End If
                            End If
                        Next
                    Else
                        ' The same rules apply on an upward walk, which enters the run at its end
                        ' index (its bottom) and leaves at its start index (its top). With
                        ' SoftFillEdge the entry point is dropped here too and is only noted again
                        ' as the column's end point.
                        For j = ColumnList(i).Points.Count - 1 To 0 Step -1
                            SectionNumber = ColumnList(i).Section(j)
                            If Not SectionNumber = 0 Then
                                NewItem = (PointColSectList.Count - (ColumnList(i).TotalSections - SectionNumber) - 1)
                                If PointColSectList(NewItem).Columns.Count < Column Then
                                    PointColSectList(NewItem).Columns.Add(New PointColumn)
                                    PointColSectList(NewItem).Columns.Last.ColumnSpacing = ColumnList(i).ColumnSpacing
                                End If
                                If ColumnList(i).ColumnStartPointIndex(SectionNumber - 1) = j Then
                                    PointColSectList(NewItem).Columns.Last.ColumnStartPoint = New PointF(ColumnList(i).Points(j).X, ColumnList(i).Points(j).Y)
                                End If
                                If ColumnList(i).ColumnEndPointIndex(SectionNumber - 1) = j Then
                                    PointColSectList(NewItem).Columns.Last.ColumnEndPoint = New PointF(ColumnList(i).Points(j).X, ColumnList(i).Points(j).Y)
                                End If
                                If ColumnList(i).Pattern(j) Then
                                    PointColSectList(NewItem).Columns.Last.Points.Add(New PointF(ColumnList(i).Points(j).X, ColumnList(i).Points(j).Y))
                                    PointColSectList(NewItem).SectionNumber = ColumnList(i).Section(j)
                                Else
                                    If ColumnList(i).ColumnStartPointIndex(SectionNumber - 1) = j Then
                                        PointColSectList(NewItem).Columns.Last.Points.Add(New PointF(ColumnList(i).Points(j).X, ColumnList(i).Points(j).Y))
                                        PointColSectList(NewItem).SectionNumber = ColumnList(i).Section(j)
                                    End If
                                    If Not Graphic.SoftFillEdge Then
                                        If ColumnList(i).ColumnEndPointIndex(SectionNumber - 1) = j Then
                                            PointColSectList(NewItem).Columns.Last.Points.Add(New PointF(ColumnList(i).Points(j).X, ColumnList(i).Points(j).Y))
                                            PointColSectList(NewItem).SectionNumber = ColumnList(i).Section(j)
                                        End If
                                    Else
                                        If ColumnList(i).ColumnEndPointIndex(SectionNumber - 1) = j Then
                                            PointColSectList(NewItem).Columns.Last.ColumnEndPoint = New PointF(ColumnList(i).Points(j).X, ColumnList(i).Points(j).Y)
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    End If
                Next
                DiffTimes = DiffTimes & "Point col sec " & GetTickCount() - CurrentTime & ":"
                CurrentTime = GetTickCount()

                ' Each pass brings the nearest remaining section to the place after section i. The
                ' sections end up in a greedy nearest-next order that starts from the first one.
                For i = 0 To PointColSectList.Count - 2
                    OrderPointColSectionList(i, PointColSectList, Graphic)
                Next
                DiffTimes = DiffTimes & "first order " & GetTickCount() - CurrentTime & ":"
                CurrentTime = GetTickCount()
                ' Sections that can be sewn straight on from the one before are then merged, so
                ' fewer sections may remain than were ordered.
                GroupColSectionList(PointColSectList, Graphic)
                DiffTimes = DiffTimes & "second order " & GetTickCount() - CurrentTime & ":"
                CurrentTime = GetTickCount()
                ' With "Auto", the order is rebuilt each time: one ordering entry per section in
                ' list order, and one start-path child per section. Ordering entries count
                ' sections from 0 while the children's SectionID counts from 1, which the lookup
                ' with PointColIndex + 1 below follows.
                If Graphic.EditFillOrder = "Auto" Then
                    Graphic.SectionOrdering.Clear()
                    Graphic.CombineSections = ""
                    ClearSectionChildGraphics(Graphic)
                    For i = 0 To PointColSectList.Count - 1
                        Graphic.SectionOrdering.Add(New SectionOrderingClass(i))
                        Graphic.ChildGraphic.Add(New GraphicOject)
                        Graphic.ChildGraphic.Last.InitializeComponents()
                        Graphic.ChildGraphic.Last.SectionID = i + 1
                        ' Each start-path child is a single as-drawn line with stitch length 25,
                        ' and its handle paths are moved to screen coordinates with ScreenMatrix.
                        Graphic.ChildGraphic.Last.TypeOfStichLine = "AsDrawnSingle"
                        Graphic.ChildGraphic.Last.StichLength = 25
                        Graphic.ChildGraphic.Last.IsSectionStartPath = True
                        CreateHandles(Graphic.ChildGraphic.Last)
                        For LS = 0 To Graphic.ChildGraphic.Last.PathPoints.Count - 1
                            Graphic.ChildGraphic.Last.HandlePath(LS).Transform(ScreenMatrix)
                        Next
                    Next
                ElseIf Not Graphic.CombineSections = "" Then 'Users own order with combines/hulls
                    ' CombineSections holds pairs as "Keep:Merge:Keep:Merge", applied in order.
                    ' Each merge removes a section, so later pairs use the numbering left by
                    ' earlier ones. For sections 0 to 4, "0:2:1:3" merges 2 into 0 and then merges
                    ' what was section 4 into 1.
                    Dim CombinedSection() As String = Strings.Split(Graphic.CombineSections, ":")
                    For i = 0 To CombinedSection.Count - 1 Step 2
                        GroupColSectionList(PointColSectList, CombinedSection(i), CombinedSection(i + 1))
                    Next
                    ' The saved order is kept only while it still has one entry per section;
                    ' otherwise it is rebuilt as with "Auto". When the order is neither "Auto" nor
                    ' has combines, the saved order is used as it is.
                    If Not Graphic.SectionOrdering.Count = PointColSectList.Count Then
                        Graphic.SectionOrdering.Clear()
                        ClearSectionChildGraphics(Graphic)
                        For i = 0 To PointColSectList.Count - 1
                            Graphic.SectionOrdering.Add(New SectionOrderingClass(i))
                            Graphic.ChildGraphic.Add(New GraphicOject)
                            Graphic.ChildGraphic.Last.InitializeComponents()
                            Graphic.ChildGraphic.Last.SectionID = i + 1
                            Graphic.ChildGraphic.Last.TypeOfStichLine = "AsDrawnSingle"
                            Graphic.ChildGraphic.Last.StichLength = 25
                            Graphic.ChildGraphic.Last.IsSectionStartPath = True
                            CreateHandles(Graphic.ChildGraphic.Last)
                            For LS = 0 To Graphic.ChildGraphic.Last.PathPoints.Count - 1
                                Graphic.ChildGraphic.Last.HandlePath(LS).Transform(ScreenMatrix)
                            Next
                        Next
                    End If
                End If
                Dim StartIndex As Integer, EndIndex As Integer, StartAtIndex As Integer, EndAtIndex As Integer
                Dim StepIndex As Integer
                Dim PointColIndex As Integer
                Dim FoundSetting As Boolean = False
                ' Sections are emitted in SectionOrdering order. Each entry's SectionID indexes
                ' PointColSectList, whose columns are still in the turned frame.
                For i = 0 To Graphic.SectionOrdering.Count - 1
                    PointColIndex = Graphic.SectionOrdering.Item(i).SectionID
                    If Graphic.SectionOrdering(PointColIndex).IsBackwards Then ' Columns reversed
                        StartIndex = PointColSectList(PointColIndex).Columns.Count - 1
                        EndIndex = 0
                        StepIndex = -1
                    Else
                        StartIndex = 0
                        EndIndex = PointColSectList(PointColIndex).Columns.Count - 1
                        StepIndex = 1
                    End If
                    ' A section start path, when present, is sewn before the section's columns.
                    ' Its points are split to StichLength and turned by Angle about the same
                    ' centre into the frame the column points are in, since everything is turned
                    ' back together at the end.
                    Dim ChildGrp = ReturnGraphicForSectionID(Graphic, PointColIndex + 1)
                    If Not IsNothing(ChildGrp) Then
                        If (ChildGrp.PathPoints.Count > 0 And ChildGrp.IsSectionStartPath) Then
                            Dim tmpPathPoints As List(Of PointF) = CopyBySerialization(ChildGrp.PathPoints)
                            AddStichesToLongLines(tmpPathPoints, Graphic.StichLength)
                            RotatePointArray(Graphic.Angle, tmpPathPoints, PathExtent(0))
                            For Path = 0 To tmpPathPoints.Count - 1
                                ' With AddStitchesToLines, the move from the last stitch so far to
                                ' the start path's first point is split into stitches. Only the
                                ' inner points of that line are added, because its ends are the
                                ' stitch already present and the point added next.
                                If Graphic.AddStitchesToLines And Path = 0 Then
                                    Dim AddedLine As List(Of PointF) = New List(Of PointF)
                                    If Graphic.StichLinePoints.Count > 0 Then
                                        AddedLine.Add(New PointF(Graphic.StichLinePoints.Last.X, Graphic.StichLinePoints.Last.Y))
                                        AddedLine.Add(New PointF(tmpPathPoints(Path).X, tmpPathPoints(Path).Y))
                                        AddStichesToLongLines(AddedLine, Graphic.StichLength)
                                        If AddedLine.Count > 2 Then
                                            For Lines = 1 To AddedLine.Count - 2
                                                Graphic.StichLinePoints.Add(New PointF(AddedLine(Lines).X, AddedLine(Lines).Y))
                                                Graphic.StitchLineInfo.Add(New StitchPointProperties(PointColIndex, 0, False, False, False))
                                            Next
                                        End If
                                    End If
                                End If
                                Graphic.StichLinePoints.Add(New PointF(tmpPathPoints(Path).X, tmpPathPoints(Path).Y))
                                Graphic.StitchLineInfo.Add(New StitchPointProperties(PointColIndex, 0, False, False, False))
                            Next
                        End If
                    End If

                    ' VB evaluates a For loop's step once on entry. Setting StepIndex again for
                    ' the points inside therefore does not change the step of this column loop.
                    For Column = StartIndex To EndIndex Step StepIndex
                        ' IsStartStopReversed walks the points of every column of the section from
                        ' last to first.
                        If Graphic.SectionOrdering(PointColIndex).IsStartStopReversed Then
                            StartAtIndex = PointColSectList(PointColIndex).Columns.Item(Column).Points.Count - 1
                            EndAtIndex = 0
                            StepIndex = -1
                        Else
                            StartAtIndex = 0
                            EndAtIndex = PointColSectList(PointColIndex).Columns.Item(Column).Points.Count - 1
                            StepIndex = 1
                        End If
                        For PointAtIndex = StartAtIndex To EndAtIndex Step StepIndex
                            ' The first point of the section's first column gets the same split
                            ' connecting line from the previous stitch as the start path does.
                            If Graphic.AddStitchesToLines And Column = StartIndex And PointAtIndex = StartAtIndex Then
                                Dim AddedLine As List(Of PointF) = New List(Of PointF)
                                If Graphic.StichLinePoints.Count > 0 Then
                                    AddedLine.Add(New PointF(Graphic.StichLinePoints.Last.X, Graphic.StichLinePoints.Last.Y))
                                    AddedLine.Add(New PointF(PointColSectList(PointColIndex).Columns.Item(Column).Points.Item(PointAtIndex).X, PointColSectList(PointColIndex).Columns.Item(Column).Points.Item(PointAtIndex).Y))
                                    AddStichesToLongLines(AddedLine, Graphic.StichLength)
                                    If AddedLine.Count > 2 Then
                                        For Lines = 1 To AddedLine.Count - 2
                                            Graphic.StichLinePoints.Add(New PointF(AddedLine(Lines).X, AddedLine(Lines).Y))
                                            Graphic.StitchLineInfo.Add(New StitchPointProperties(PointColIndex, 0, False, False, False))
                                        Next
                                    End If
                                End If
                            End If
                            Graphic.StichLinePoints.Add(New PointF(PointColSectList(PointColIndex).Columns.Item(Column).Points.Item(PointAtIndex).X, PointColSectList(PointColIndex).Columns.Item(Column).Points.Item(PointAtIndex).Y))
                            ' The middle point of the middle column gets the third flag, the
                            ' section's first point the fourth, and its last point the fifth. A
                            ' point that is the middle gets only the middle flag. CInt rounds
                            ' halves to even, so 5 columns and 7 points pick column 2 (from 2.5)
                            ' and point 4 (from 3.5).
                            If Column = CInt(PointColSectList(PointColIndex).Columns.Count / 2) And PointAtIndex = CInt(PointColSectList(PointColIndex).Columns.Item(Column).Points.Count / 2) Then
                                Graphic.StitchLineInfo.Add(New StitchPointProperties(PointColIndex, 0, True, False, False))
                            Else
                                FoundSetting = False
                                If PointAtIndex = StartAtIndex And Column = StartIndex Then
                                    Graphic.StitchLineInfo.Add(New StitchPointProperties(PointColIndex, 0, False, True, False))
                                    FoundSetting = True
                                End If
                                If PointAtIndex = EndAtIndex And Column = EndIndex Then
                                    Graphic.StitchLineInfo.Add(New StitchPointProperties(PointColIndex, 0, False, False, True))
                                    FoundSetting = True
                                End If
                                If Not FoundSetting Then
                                    Graphic.StitchLineInfo.Add(New StitchPointProperties(PointColIndex, 0, False, False, False))
                                End If
                            End If
                        Next
                    Next
                Next
                DiffTimes = DiffTimes & "Order and stitch" & GetTickCount() - CurrentTime & ":"
                ' Turning every stitch back by -Angle about the same centre undoes the turn of the
                ' region and puts the stitches onto the shape as drawn.
                RotatePointArray(-Graphic.Angle, Graphic.StichLinePoints, PathExtent(0))
                AddUnderlay(Graphic)
                AddLockStiches(Graphic)
                Exit Sub
            Case Else
                ' Other kinds, the line kinds among them, use flatness 1, the coarsest here. Jump
                ' and the as-drawn kinds later take the graphic's own PathPoints instead.
                Graphic.MainPathFlattened.Flatten(CentreMatrix, 1)
        End Select

        ' The remaining kinds walk a list of the flattened points, and a closed figure gets its
        ' first point again at the end, as in cutwork.
        AllPoints = CopyBySerialization(Graphic.MainPathFlattened.PathData.Points).ToList()
        If Graphic.Closed AndAlso AllPoints.LastOrDefault <> AllPoints.FirstOrDefault Then AllPoints.Add(AllPoints(0))

        ' An empty path leaves the stitches as they were, with no underlay or lock stitches added.
        If AllPoints.Count > 0 Then

            ' PatternDistance is how far along the path the walk stands. For satin, dLength and
            ' XLength are the distances along rail 0 and rail 1, and CurrentLen1 and CurrentLen2
            ' are the step along each.
            Dim PatternDistance As Single = 0
            Dim PatternPoints As New List(Of PointF), dLength As Single = 0
            Dim CurrentLen1 As Single = 0, CurrentLen2 As Single = 0
            Dim SegmentIndex As Integer, SegmentRatio As Single, PathLength As Single = 0
            Dim XLength As Single = 0, MaxXLength As Single = 0
            Select Case Graphic.TypeOfStichLine 'Insert Edit points into path points 
                Case "StitchPattern" 'Line
                    Graphic.StichLinePoints.Clear()
                    Graphic.StitchLineInfo.Clear()
                    ' A pattern line starts with one stitch at the path's first point; with no
                    ' pattern points, that single stitch is all it gets.
                    Pts(0) = New PointF(AllPoints(0).X, AllPoints(0).Y)
                    Graphic.StichLinePoints.Add(Pts(0))
                    Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False))

                    If Graphic.StichObjectPoints.Count = 0 Then Exit Sub
                    ' XLength sums the X steps between pattern points, which gives the span from
                    ' the first point to the last; MaxXLength is the furthest the running sum
                    ' reaches. PatternScale is the path length over the length of PatternCount
                    ' repeats, so it differs from 1 only by what storing the quotient in
                    ' PatternCount drops. If 3.33 repeats of a 30-wide pattern on a 100-long path
                    ' are stored as 3, the scale is 100 / 90, about 1.11.
                    If Graphic.PatternAuto Then
                        For i = 1 To AllPoints.Count - 1
                            PathLength += ((AllPoints(i).X - AllPoints(i - 1).X) ^ 2 + (AllPoints(i).Y - AllPoints(i - 1).Y) ^ 2) ^ 0.5
                        Next
                        For i = 1 To Graphic.StichObjectPoints.Count - 1
                            XLength += Graphic.StichObjectPoints(i).X - Graphic.StichObjectPoints(i - 1).X
                            If XLength > MaxXLength Then MaxXLength = XLength
                        Next
                        Graphic.PatternCount = PathLength / XLength
                        Graphic.PatternScale = PathLength / (XLength * Graphic.PatternCount)
                    End If
                    For i = 0 To Graphic.StichObjectPoints.Count - 1
                        ' Only X, the distance along the path, is scaled; Y, the distance off the
                        ' path, keeps its size.
                        Pts(1) = New PointF(Graphic.PatternScale * Graphic.StichObjectPoints(i).X, Graphic.StichObjectPoints(i).Y)
                        PatternPoints.Add(Pts(1))
                    Next
                    Pts(1) = New PointF(0, 0)
                    ' AdjustLastPoint fills the freshly zeroed Pts(1) from MaxXLength and the
                    ' path, and that point becomes the walked path's new last point.
                    AdjustLastPoint(MaxXLength, AllPoints, Pts(1))
                    AllPoints.Add(Pts(1))
                    ' An automatic pattern starts at the path's beginning; a manual one starts
                    ' PatternOffset along it.
                    If Graphic.PatternAuto Then GoTo DoPatternCheck
                    PatternDistance = Graphic.PatternOffset

                Case "Lettering"
                    AllPoints = CopyBySerialization(Graphic.MainPathFlattened.PathData.Points).ToList()
                    Graphic.StichObjectPoints.Clear()
                    DiffTimes = ""
                    'Lettering scale
                    Dim CurrentTime As Integer
                    Dim TempXLength As Single = 0, TempSpacing As Integer
                    ' FitToLine first measures the laid-out text at scale 1 so the text can be
                    ' scaled to span the path. For each character, the first child with a matching
                    ' LetterID is redrawn and measured as its start offset, the X of its last
                    ' child's last stitch, that character's TextSpacing and its end offset. A
                    ' character with no match adds nothing, and a missing TextSpacing entry counts
                    ' as 0.
                    If Graphic.FitToLine Then
                        CurrentTime = GetTickCount()
                        For G = 1 To Graphic.LetteringText.Length
                            Dim tmp = Strings.Mid(Graphic.LetteringText, G, 1)
                            For Each Child In Graphic.ChildGraphic
                                If Child.LetterID = tmp Then
                                    TempXLength += Child.TextStartOffset
                                    RedrawPathAlreadyCreated(Child, Nothing, False, Nothing)
                                    TempSpacing = 0
                                    Try
                                        TempSpacing = Graphic.TextSpacing.Item(G - 1)
                                    Catch ex As Exception
                                    End Try
                                    TempXLength += Child.ChildGraphic.Last.StichLinePoints(Child.ChildGraphic.Last.StichLinePoints.Count - 1).X + TempSpacing
                                    TempXLength += Child.TextEndOffset
                                    GoTo EndSearching
                                End If
                            Next
EndSearching:
                        Next
                        DiffTimes = DiffTimes & "Let len " & GetTickCount() - CurrentTime & ":"
                        CurrentTime = GetTickCount()
                        For i = 1 To AllPoints.Count - 1
                            PathLength += ((AllPoints(i).X - AllPoints(i - 1).X) ^ 2 + (AllPoints(i).Y - AllPoints(i - 1).Y) ^ 2) ^ 0.5
                        Next
                        DiffTimes = DiffTimes & "Path len " & GetTickCount() - CurrentTime & ":"

                        ' The scale makes the text span the path exactly: a 300-long path and
                        ' 150-wide text give a scale of 2.
                        Graphic.LetteringScale = PathLength / TempXLength
                    End If
                    TempXLength = 0

                    ' A zero scale is taken as 1, so the letters keep their drawn size when
                    ' FitToLine is off and no scale was stored.
                    If Graphic.LetteringScale = 0 Then Graphic.LetteringScale = 1


                    ' A point at 0 is placed first so that the walk's first step, an X difference,
                    ' runs from the path start to the first letter's first stitch.
                    Graphic.StichObjectPoints.Add(New PointF(0, 0))
                    For G = 1 To Graphic.LetteringText.Length
                        Dim tmp = Strings.Mid(Graphic.LetteringText, G, 1)
                        For Each Child In Graphic.ChildGraphic
                            If Child.LetterID = tmp Then
                                CurrentTime = GetTickCount()
                                ' Scaling and redrawing are done on CurrentChild, the value
                                ' CopyBySerialization returns, and its children are initialised
                                ' three levels down before scaling.
                                Dim CurrentChild = CopyBySerialization(Child)
                                Dim NotStitch As Boolean = False
                                ' Letters marked not stitched, and spaces, are laid out and take
                                ' up width but give no points.
                                If Graphic.LetterIsNotStitched(G - 1) Then NotStitch = True
                                If Child.LetterID = " " Then NotStitch = True
                                CurrentChild.InitializeComponents()
                                For Each CurrentChildsChild In CurrentChild.ChildGraphic
                                    CurrentChildsChild.InitializeComponents()
                                    For Each CurrentChildsChildsChild In CurrentChildsChild.ChildGraphic
                                        CurrentChildsChildsChild.InitializeComponents()
                                    Next
                                Next
                                ' A missing TextSpacing entry leaves only the scaled start offset,
                                ' as in the width measurement above.
                                TempSpacing = CInt(Child.TextStartOffset * Graphic.LetteringScale)
                                Try
                                    ' TempSpacing places the letter: its TextSpacing plus its
                                    ' start offset, scaled and rounded to a whole unit. Spacing 4,
                                    ' start offset 6 and scale 1.5 give 15.
                                    TempSpacing = CInt((Graphic.TextSpacing.Item(G - 1) + Child.TextStartOffset) * Graphic.LetteringScale)

                                Catch ex As Exception
                                End Try
                                DiffTimes = DiffTimes & "SerInt " & GetTickCount() - CurrentTime & ":"
                                CurrentTime = GetTickCount()
                                If Not Graphic.LetteringScale = 1 Then
                                    For Each CurrentChildsChild In CurrentChild.ChildGraphic
                                        ScaleOnlyThisGraphic(CurrentChildsChild, Graphic.LetteringScale)
                                    Next
                                End If
                                DiffTimes = DiffTimes & "Scle " & GetTickCount() - CurrentTime & ":"
                                CurrentTime = GetTickCount()
                                RedrawPathAlreadyCreated(CurrentChild, Nothing, False, Nothing)
                                DiffTimes = DiffTimes & "Rdrw " & GetTickCount() - CurrentTime & ":"
                                For Each CurrentChildsChild In CurrentChild.ChildGraphic
                                    For H = 0 To CurrentChildsChild.StichLinePoints.Count - 1
                                        If NotStitch = False Then
                                            ' Each stitch is shifted right by the letter's place
                                            ' and by TempXLength, the pen position where the
                                            ' previous letter ended; Y stays as drawn.
                                            Graphic.StichObjectPoints.Add(New PointF(CurrentChildsChild.StichLinePoints(H).X + TempSpacing + TempXLength, CurrentChildsChild.StichLinePoints(H).Y))
                                        End If
                                    Next
                                Next
                                ' The pen then moves past the letter. An unstitched letter
                                ' advances it by the letter's width plus spacing and scaled end
                                ' offset. A stitched letter moves it to the last point just added
                                ' plus the scaled end offset; last X 120, end offset 4 and scale
                                ' 1.5 give 126.
                                If NotStitch Then
                                    TempXLength += CurrentChild.ChildGraphic.Last.StichLinePoints.Last.X + TempSpacing + (Child.TextEndOffset * Graphic.LetteringScale)
                                Else
                                    TempXLength = Graphic.StichObjectPoints.Item(Graphic.StichObjectPoints.Count - 1).X + (Child.TextEndOffset * Graphic.LetteringScale)
                                End If
                                GoTo NextLetterStitch
                            End If
                        Next
NextLetterStitch:
                    Next
                    Graphic.StichLinePoints.Clear()
                    Graphic.StitchLineInfo.Clear()
                    ' Text with no stitched letters leaves empty stitch lists, and nothing more is
                    ' done.
                    If Graphic.StichObjectPoints.Count = 0 Then Exit Sub
                    For i = 1 To Graphic.StichObjectPoints.Count - 1
                        XLength += Graphic.StichObjectPoints(i).X - Graphic.StichObjectPoints(i - 1).X
                        If XLength > MaxXLength Then MaxXLength = XLength
                    Next
                    Pts(1) = New PointF(0, 0)
                    AdjustLastPoint(MaxXLength, AllPoints, Pts(1))
                    AllPoints.Add(Pts(1))
                    ' The lettering walk starts at distance 0.
                    GoTo DoPatternCheck
                Case "Satin"
                    Dim StepCount As Integer = 0, RailLength As Single
                    Graphic.StichLinePoints.Clear()
                    Graphic.StitchLineInfo.Clear()
                    ' Only curved rails are flattened here, with the same closeness as the satin
                    ' path; "Line" rails are used as they stand.
                    If Not Graphic.SatinEditType = "Line" Then
                        Graphic.ChildGraphic(0).MainPathFlattened.Flatten(CentreMatrix, Graphic.CurveCloseness)
                        Graphic.ChildGraphic(1).MainPathFlattened.Flatten(CentreMatrix, Graphic.CurveCloseness)
                    End If
                    ' Each list records the index of every figure start in a rail, followed by the
                    ' rail's last index, so consecutive entries bound each figure in turn.
                    Graphic.FigureInsideEndpoints.Clear()
                    For i = 0 To Graphic.ChildGraphic(0).MainPathFlattened.PathData.Points.Count - 1
                        If Graphic.ChildGraphic(0).MainPathFlattened.PathData.Types(i) = PathPointType.Start Then
                            Graphic.FigureInsideEndpoints.Add(i)
                        End If
                    Next
                    Graphic.FigureInsideEndpoints.Add(Graphic.ChildGraphic(0).MainPathFlattened.PathData.Points.Count - 1)
                    Graphic.FigureOutsideEndpoints.Clear()
                    For i = 0 To Graphic.ChildGraphic(1).MainPathFlattened.PathData.Points.Count - 1
                        If Graphic.ChildGraphic(1).MainPathFlattened.PathData.Types(i) = PathPointType.Start Then
                            Graphic.FigureOutsideEndpoints.Add(i)
                        End If
                    Next
                    Graphic.FigureOutsideEndpoints.Add(Graphic.ChildGraphic(1).MainPathFlattened.PathData.Points.Count - 1)
                    RailLength = 0
                    For i = 1 To Graphic.ChildGraphic(0).MainPathFlattened.PathData.Points.Count - 1
                        RailLength += ((Graphic.ChildGraphic(0).MainPathFlattened.PathData.Points(i).X - Graphic.ChildGraphic(0).MainPathFlattened.PathData.Points(i - 1).X) ^ 2 + (Graphic.ChildGraphic(0).MainPathFlattened.PathData.Points(i).Y - Graphic.ChildGraphic(0).MainPathFlattened.PathData.Points(i - 1).Y) ^ 2) ^ 0.5
                    Next
                    ' StepCount comes from rail 0 alone and both rail lengths are divided by it, so
                    ' both rails get the same number of steps. Rails of 100 and 150 with
                    ' SatinSpacing 4 give 25 steps of 4 and 6. Assigning to an Integer rounds the
                    ' count.
                    StepCount = RailLength / Graphic.SatinSpacing
                    CurrentLen1 = RailLength / StepCount
                    RailLength = 0
                    For i = 1 To Graphic.ChildGraphic(1).MainPathFlattened.PathData.Points.Count - 1
                        RailLength += ((Graphic.ChildGraphic(1).MainPathFlattened.PathData.Points(i).X - Graphic.ChildGraphic(1).MainPathFlattened.PathData.Points(i - 1).X) ^ 2 + (Graphic.ChildGraphic(1).MainPathFlattened.PathData.Points(i).Y - Graphic.ChildGraphic(1).MainPathFlattened.PathData.Points(i - 1).Y) ^ 2) ^ 0.5
                    Next
                    CurrentLen2 = RailLength / StepCount
                    ' Every underlay child adds a stitch at the first point of each rail and then
                    ' splits long stitches using that child's stitch length.
                    For Each Child In Graphic.ChildGraphic
                        If Child.IsUnderlay Then
                            Pts(0) = New PointF(Graphic.ChildGraphic(0).PathPoints.First.X, Graphic.ChildGraphic(0).PathPoints.First.Y)
                            Graphic.StichLinePoints.Add(Pts(0))
                            Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False))
                            Pts(0) = New PointF(Graphic.ChildGraphic(1).PathPoints.First.X, Graphic.ChildGraphic(1).PathPoints.First.Y)
                            Graphic.StichLinePoints.Add(Pts(0))
                            Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False))
                            AddStichesToLongLines(Graphic, Child.StichLength)
                        End If
                    Next
                    ' Even spacing starts at the first point of each rail. The walk then adds one
                    ' point per rail per step, zigzagging between the rails.
                    If Graphic.EvenSpacing Then
                        Pts(0) = New PointF(Graphic.ChildGraphic(0).PathPoints.First.X, Graphic.ChildGraphic(0).PathPoints.First.Y)
                        Graphic.StichLinePoints.Add(Pts(0))
                        Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False))
                        Pts(0) = New PointF(Graphic.ChildGraphic(1).PathPoints.First.X, Graphic.ChildGraphic(1).PathPoints.First.Y)
                        Graphic.StichLinePoints.Add(Pts(0))
                        Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False))
                    End If
                    GoTo DoPatternCheck

                Case Else
                    'Stitching path lines
                    For i = 1 To AllPoints.Count - 1
                        ' The path length is the sum of the flattened segment lengths.
                        PathLength += ((AllPoints(i).X - AllPoints(i - 1).X) ^ 2 + (AllPoints(i).Y - AllPoints(i - 1).Y) ^ 2) ^ 0.5
                    Next


                    ' A zero stitch length is set to 30 on the graphic itself.
                    If Graphic.StichLength = 0 Then Graphic.StichLength = 30

                    ' As with patterns, the stitch length is stretched so that PatternCount
                    ' stitches span the path exactly, as far as storing the quotient in
                    ' PatternCount rounds it. A 100-long path with length 30, stored as 3
                    ' stitches, gives stitches 33.3 long.
                    Graphic.PatternCount = PathLength / Graphic.StichLength
                    Graphic.PatternScale = PathLength / (Graphic.StichLength * Graphic.PatternCount)
                    StichLength = Graphic.StichLength * Graphic.PatternScale
                    Graphic.StichLinePoints.Clear()
                    Graphic.StitchLineInfo.Clear()
                    Pts(0) = New PointF(AllPoints(0).X, AllPoints(0).Y)
                    Graphic.StichLinePoints.Add(Pts(0))
                    Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False))

                    ' AdjustLastPoint fills Pts(1) from the stretched stitch length and the path,
                    ' and that point becomes the walked path's new last point.
                    AdjustLastPoint(StichLength, AllPoints, Pts(1))
                    AllPoints.Add(Pts(1))
            End Select
DoPatternCheck:
            Dim LineState As Integer = 0
            Dim PatternOn As Integer = 0
            Dim ApplyStartTime As Integer
            ' Each pass adds one stitch or one block of stitches. The walk ends when ReturnPoint
            ' reports the distance is past the path, when the wanted number of repeats is done, or
            ' at the 100000-point cap below.
            Do
                Select Case Graphic.TypeOfStichLine
                    Case "Jump"
                        ' A jump keeps exactly the drawn points, with nothing added between them.
                        Graphic.StichLinePoints = CopyBySerialization(Graphic.PathPoints)
                        Exit Do
                    Case "AsDrawnSingle", "AsDrawnDouble", "AsDrawnTriple", "AsDrawnQuad"
                        ' As-drawn lines use the drawn points, split into StichLength pieces only
                        ' when AddStitchesToLines is set.
                        Graphic.StichLinePoints = CopyBySerialization(Graphic.PathPoints)
                        If Not Graphic.AddStitchesToLines Then Exit Do
                        AddStichesToLongLines(Graphic, Graphic.StichLength)
                        Exit Do
                    Case "Single", "Double", "Triple", "Quad"
                        ' A zero length would never move along the path, so the walk stops at
                        ' once.
                        If StichLength = 0 Then Exit Do
                        ' One stitch is added per StichLength along the path, stopping once
                        ' PatternCount stitches are added or the end is passed.
                        PatternDistance += StichLength
                        If Not ReturnPoint(PatternDistance, Angle, AllPoints, Pts(0)) Then Exit Do
                        Graphic.StichLinePoints.Add(Pts(0))
                        Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False))
                        PatternOn += 1
                        If PatternOn >= Graphic.PatternCount Then Exit Do
                    Case "Chain"
                        If StichLength = 0 Then Exit Do
                        ' Chain repeats four steps. With StichLength 10, starting at 0, it makes a
                        ' point on the path at 10, then back at 0 a point moved -5 in Y and one
                        ' moved +5, each turned by the path angle, then a point on the path at 10
                        ' again. The next repeat goes on from 10 to 20.
                        Select Case LineState
                            Case 0
                                PatternDistance += StichLength
                                LineState = 1
                                If Not ReturnPoint(PatternDistance, Angle, AllPoints, Pts(0)) Then Exit Do
                                Graphic.StichLinePoints.Add(Pts(0))
                                Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False))

                            Case 1
                                PatternDistance -= StichLength
                                LineState = 2
                                If Not ReturnPoint(PatternDistance, Angle, AllPoints, Pts(0)) Then Exit Do
                                Pts(1) = New PointF(Pts(0).X, Pts(0).Y - (StichLength / 2))
                                RotatePointArray(Angle, Pts)
                                Graphic.StichLinePoints.Add(Pts(1))
                                Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False))

                            Case 2
                                LineState = 3
                                If Not ReturnPoint(PatternDistance, Angle, AllPoints, Pts(0)) Then Exit Do
                                Pts(1) = New PointF(Pts(0).X, Pts(0).Y + (StichLength / 2))
                                RotatePointArray(Angle, Pts)
                                Graphic.StichLinePoints.Add(Pts(1))
                                Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False))
                            Case 3
                                PatternDistance += StichLength
                                LineState = 0
                                If Not ReturnPoint(PatternDistance, Angle, AllPoints, Pts(0)) Then Exit Do
                                Graphic.StichLinePoints.Add(Pts(0))
                                Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False))
                                PatternOn += 1
                                If PatternOn >= Graphic.PatternCount Then Exit Do
                        End Select

                    Case "Hand"
                        If StichLength = 0 Then Exit Do
                        ' Hand repeats seven steps whose distances net one StichLength. With
                        ' StichLength 6 the distances are 5, 1, 5, 1, 5, 1 and 6. The first, sixth
                        ' and seventh points lie on the path, and the four between are moved by
                        ' -1, -1, +1 and +1 in Y (a sixth of the length) before turning.
                        Select Case LineState
                            Case 0
                                PatternDistance += StichLength * 5 / 6
                                LineState = 1
                                If Not ReturnPoint(PatternDistance, Angle, AllPoints, Pts(0)) Then Exit Do
                                Graphic.StichLinePoints.Add(Pts(0))
                                Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False))
                            Case 1
                                PatternDistance -= StichLength * 4 / 6
                                LineState = 2
                                If Not ReturnPoint(PatternDistance, Angle, AllPoints, Pts(0)) Then Exit Do
                                Pts(1) = New PointF(Pts(0).X, Pts(0).Y - (StichLength / 6))
                                RotatePointArray(Angle, Pts)
                                Graphic.StichLinePoints.Add(Pts(1))
                                Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False))
                            Case 2
                                PatternDistance += StichLength * 4 / 6
                                LineState = 3
                                If Not ReturnPoint(PatternDistance, Angle, AllPoints, Pts(0)) Then Exit Do
                                Pts(1) = New PointF(Pts(0).X, Pts(0).Y - (StichLength / 6))
                                RotatePointArray(Angle, Pts)
                                Graphic.StichLinePoints.Add(Pts(1))
                                Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False))
                            Case 3
                                PatternDistance -= StichLength * 4 / 6
                                LineState = 4
                                If Not ReturnPoint(PatternDistance, Angle, AllPoints, Pts(0)) Then Exit Do
                                Pts(1) = New PointF(Pts(0).X, Pts(0).Y + (StichLength / 6))
                                RotatePointArray(Angle, Pts)
                                Graphic.StichLinePoints.Add(Pts(1))
                                Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False))
                            Case 4
                                PatternDistance += StichLength * 4 / 6
                                LineState = 5
                                If Not ReturnPoint(PatternDistance, Angle, AllPoints, Pts(0)) Then Exit Do
                                Pts(1) = New PointF(Pts(0).X, Pts(0).Y + (StichLength / 6))
                                RotatePointArray(Angle, Pts)
                                Graphic.StichLinePoints.Add(Pts(1))
                                Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False))
                            Case 5
                                PatternDistance -= StichLength * 4 / 6
                                LineState = 6
                                If Not ReturnPoint(PatternDistance, Angle, AllPoints, Pts(0)) Then Exit Do
                                Graphic.StichLinePoints.Add(Pts(0))
                                Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False))
                            Case 6
                                PatternDistance += StichLength * 5 / 6
                                LineState = 0
                                If Not ReturnPoint(PatternDistance, Angle, AllPoints, Pts(0)) Then Exit Do
                                Graphic.StichLinePoints.Add(Pts(0))
                                Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False))
                                PatternOn += 1
                                If PatternOn >= Graphic.PatternCount Then Exit Do
                        End Select


                    Case "Wide"
                        If StichLength = 0 Then Exit Do
                        ' Wide follows the same seven steps as Hand but with full-length moves and
                        ' a quarter-length sideways shift. With StichLength 8 the distances are 8,
                        ' 0, 8, 0, 8, 0 and 8, and the four middle points are moved by -2, -2, +2
                        ' and +2 in Y before turning. Each repeat advances one StichLength.
                        Select Case LineState
                            Case 0
                                PatternDistance += StichLength * 6 / 6
                                LineState = 1
                                If Not ReturnPoint(PatternDistance, Angle, AllPoints, Pts(0)) Then Exit Do
                                Graphic.StichLinePoints.Add(Pts(0))
                                Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False))
                            Case 1
                                PatternDistance -= StichLength * 6 / 6
                                LineState = 2
                                If Not ReturnPoint(PatternDistance, Angle, AllPoints, Pts(0)) Then Exit Do
                                Pts(1) = New PointF(Pts(0).X, Pts(0).Y - (StichLength / 4))
                                RotatePointArray(Angle, Pts)
                                Graphic.StichLinePoints.Add(Pts(1))
                                Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False))
                            Case 2
                                PatternDistance += StichLength * 6 / 6
                                LineState = 3
                                If Not ReturnPoint(PatternDistance, Angle, AllPoints, Pts(0)) Then Exit Do
                                Pts(1) = New PointF(Pts(0).X, Pts(0).Y - (StichLength / 4))
                                RotatePointArray(Angle, Pts)
                                Graphic.StichLinePoints.Add(Pts(1))
                                Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False))
                            Case 3
                                PatternDistance -= StichLength * 6 / 6
                                LineState = 4
                                If Not ReturnPoint(PatternDistance, Angle, AllPoints, Pts(0)) Then Exit Do
                                Pts(1) = New PointF(Pts(0).X, Pts(0).Y + (StichLength / 4))
                                RotatePointArray(Angle, Pts)
                                Graphic.StichLinePoints.Add(Pts(1))
                                Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False))
                            Case 4
                                PatternDistance += StichLength * 6 / 6
                                LineState = 5
                                If Not ReturnPoint(PatternDistance, Angle, AllPoints, Pts(0)) Then Exit Do
                                Pts(1) = New PointF(Pts(0).X, Pts(0).Y + (StichLength / 4))
                                RotatePointArray(Angle, Pts)
                                Graphic.StichLinePoints.Add(Pts(1))
                                Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False))
                            Case 5
                                PatternDistance -= StichLength * 6 / 6
                                LineState = 6
                                If Not ReturnPoint(PatternDistance, Angle, AllPoints, Pts(0)) Then Exit Do
                                Graphic.StichLinePoints.Add(Pts(0))
                                Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False))
                            Case 6
                                PatternDistance += StichLength * 6 / 6
                                LineState = 0
                                If Not ReturnPoint(PatternDistance, Angle, AllPoints, Pts(0)) Then Exit Do
                                Graphic.StichLinePoints.Add(Pts(0))
                                Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False))
                                PatternOn += 1
                                If PatternOn >= Graphic.PatternCount Then Exit Do
                        End Select


                    Case "StitchPattern"
                        ' Each repeat walks the pattern once: the X step between pattern points
                        ' moves along the path, and the point's Y is applied off the path, turned
                        ' by the path angle. Repeats continue until PatternCount are done.
                        If PatternPoints.Count = 0 Then Exit Sub
                        For i = 1 To PatternPoints.Count - 1
                            StichLength = PatternPoints(i).X - PatternPoints(i - 1).X
                            PatternDistance += StichLength
                            ReturnPoint(PatternDistance, Angle, AllPoints, Pts(0))
                            Pts(1) = New PointF(Pts(0).X, Pts(0).Y + PatternPoints(i).Y)
                            RotatePointArray(Angle, Pts)
                            Graphic.StichLinePoints.Add(Pts(1))
                            Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False))
                        Next
                        PatternCount += 1
                        If PatternCount < Graphic.PatternCount Then Continue Do
                        Exit Do

                    Case "Lettering"
                        ' Lettering runs its points once: PatternCount goes from 0 to 1, which
                        ' ends the loop.
                        If Graphic.StichObjectPoints.Count = 0 Then Exit Sub
                        ApplyStartTime = GetTickCount()
                        For i = 1 To Graphic.StichObjectPoints.Count - 1
                            StichLength = Graphic.StichObjectPoints(i).X - Graphic.StichObjectPoints(i - 1).X
                            PatternDistance += StichLength
                            ReturnPoint(PatternDistance, Angle, AllPoints, Pts(0))
                            Pts(1) = New PointF(Pts(0).X, Pts(0).Y + Graphic.StichObjectPoints.Item(i).Y)
                            RotatePointArray(Angle, Pts)
                            Graphic.StichLinePoints.Add(Pts(1))
                            Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False))
                        Next
                        PatternCount += 1
                        If PatternCount < 1 Then Continue Do

                        DiffTimes = DiffTimes & "Apply " & GetTickCount() - ApplyStartTime & ":"
                        Exit Do


                    Case "Satin"
                        ' Even spacing adds one point on rail 0 and then one on rail 1 on each
                        ' pass, each at its own rail's step, and stops when either rail runs out.
                        If Graphic.EvenSpacing Then
                            dLength += CurrentLen1
                            If Not ReturnPoint(dLength, Graphic.ChildGraphic(0).MainPathFlattened.PathData.Points.ToList(), Pts(0), SegmentIndex, SegmentRatio) Then Exit Do
                            Graphic.StichLinePoints.Add(Pts(0))
                            Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False))
                            XLength += CurrentLen2
                            If Not ReturnPoint(XLength, Graphic.ChildGraphic(1).MainPathFlattened.PathData.Points.ToList(), Pts(0), SegmentIndex, SegmentRatio) Then Exit Do
                            Graphic.StichLinePoints.Add(Pts(0))
                            Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False))
                        Else
                            ' Otherwise AddSatinStitches makes all the satin stitches in one call.
                            AddSatinStitches(Graphic.ChildGraphic(0).MainPathFlattened.PathData.Points.ToList(), Graphic.ChildGraphic(1).MainPathFlattened.PathData.Points.ToList(), Graphic, True)
                            Exit Do
                        End If
                    ' Kinds not listed produce nothing more and return without underlay or lock
                    ' stitches.
                    Case Else
                        Exit Sub
                End Select
            Loop Until Graphic.StichLinePoints.Count > 100000
            Select Case Graphic.TypeOfStichLine
                Case "Satin"
                    Dim R As Random
                    If Not Graphic.FeatherOutside = 0 Or Not Graphic.FeatherInside = 0 Then
                        R = New Random
                        ' Stitches are feathered in pairs: entry i with a SectionID above 0, and
                        ' the one after it. The i += 1 step skips the partner. Entries added in
                        ' this method carry -1, so only entries from the AddSatinStitches call
                        ' qualify.
                        For i = 0 To Graphic.StitchLineInfo.Count - 1
                            If Graphic.StitchLineInfo.Item(i).SectionID > 0 Then
                                Pts(0) = New PointF(Graphic.StichLinePoints(i).X, Graphic.StichLinePoints(i).Y)
                                Pts(1) = New PointF(Graphic.StichLinePoints(i + 1).X, Graphic.StichLinePoints(i + 1).Y)

                                If Not Graphic.FeatherInside = 0 Then
                                    ' The rail-0 stitch of a pair goes to ReturnPoint with a
                                    ' random amount from 0 up to FeatherInside, negated. Its
                                    ' partner goes with an amount from 0 up to FeatherOutside.
                                    ' Both use the pair's original positions, held in Pts before
                                    ' either point is changed.
                                    Graphic.StichLinePoints.Item(i) = ReturnPoint(Pts(0), -R.NextDouble * Graphic.FeatherInside, Pts(1), True, False)
                                End If
                                If Not Graphic.FeatherOutside = 0 Then
                                    Graphic.StichLinePoints.Item(i + 1) = ReturnPoint(Pts(0), R.NextDouble * Graphic.FeatherOutside, Pts(1), False, True)
                                End If
                                i += 1
                            End If
                        Next i
                    End If
                    ' Long stitches are split after feathering, so the split pieces follow the
                    ' feathered ends.
                    If Graphic.AddStitchesToLines Then AddStichesToLongLines(Graphic, Graphic.StichLength)
                    If Graphic.EvenSpacing Then
                        ' Even spacing ends with a stitch at each rail's last point.
                        Pts(0) = New PointF(Graphic.ChildGraphic(0).MainPathFlattened.PathPoints.Last.X, Graphic.ChildGraphic(0).MainPathFlattened.PathPoints.Last.Y)
                        Graphic.StichLinePoints.Add(Pts(0))
                        Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False))
                        Pts(0) = New PointF(Graphic.ChildGraphic(1).MainPathFlattened.PathPoints.Last.X, Graphic.ChildGraphic(1).MainPathFlattened.PathPoints.Last.Y)
                        Graphic.StichLinePoints.Add(Pts(0))
                        Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False))
                    End If
            End Select
            Select Case Graphic.TypeOfStichLine
                ' Double adds the stitches again in reverse: A, B, C becomes A, B, C, C, B, A.
                Case "Double", "AsDrawnDouble"
                    Dim NewList As New List(Of PointF)
                    For i = 0 To Graphic.StichLinePoints.Count - 1
                        NewList.Add(Graphic.StichLinePoints(i))
                    Next
                    For i = Graphic.StichLinePoints.Count - 1 To 0 Step -1
                        NewList.Add(Graphic.StichLinePoints(i))
                    Next
                    Graphic.StichLinePoints = NewList
                ' Triple goes back and forth on each step: A, B, C becomes A, B, A, B, C, B, C.
                Case "Triple", "AsDrawnTriple"
                    Dim NewList As New List(Of PointF)
                    NewList.Add(Graphic.StichLinePoints(0))
                    For i = 1 To Graphic.StichLinePoints.Count - 1
                        NewList.Add(Graphic.StichLinePoints(i))
                        NewList.Add(Graphic.StichLinePoints(i - 1))
                        NewList.Add(Graphic.StichLinePoints(i))
                    Next
                    Graphic.StichLinePoints = NewList
                ' Quad runs forward, back, forward and back: A, B becomes A, B, B, A, A, B, B, A.
                Case "Quad", "AsDrawnQuad"
                    Dim NewList As New List(Of PointF)
                    For i = 0 To Graphic.StichLinePoints.Count - 1
                        NewList.Add(Graphic.StichLinePoints(i))
                    Next
                    For i = Graphic.StichLinePoints.Count - 1 To 0 Step -1
                        NewList.Add(Graphic.StichLinePoints(i))
                    Next
                    For i = 0 To Graphic.StichLinePoints.Count - 1
                        NewList.Add(Graphic.StichLinePoints(i))
                    Next
                    For i = Graphic.StichLinePoints.Count - 1 To 0 Step -1
                        NewList.Add(Graphic.StichLinePoints(i))
                    Next
                    Graphic.StichLinePoints = NewList
            End Select
            ' Jumps get no underlay or lock stitches, and cutwork has already returned before this
            ' point.
            If Not Graphic.TypeOfStichLine = "Cutwork" And Not Graphic.TypeOfStichLine = "Jump" Then
                AddUnderlay(Graphic)
                AddLockStiches(Graphic)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Makes the rails of an automatic satin from its path. ChildGraphic(0), the inside rail, lies
    ''' SatinWidthInside to the right of the drawing direction (Y grows downward) and
    ''' ChildGraphic(1), the outside rail, SatinWidthOutside to the left; a negative width puts the
    ''' rail on the other side (ReverseInsideOutsideOrder). "Curve" offsets the path's own points,
    ''' control points included, so the rails stay curves; "Line" offsets the flattened path, so
    ''' the rails are line segments. A closed path's rails end where they start. Underlay children
    ''' are left as they are.
    ''' </summary>
    Public Sub MakeSatinRails(Graphic As GraphicOject)
        Dim Points As List(Of PointF) = Graphic.PathPoints
        Dim Types As List(Of String) = Graphic.PointTypes
        ' With fewer than two points there is no edge direction, so the rails are left as they
        ' were.
        If Points.Count < 2 Then Exit Sub
        If Graphic.SatinEditType = "Line" Then
            CreatePaths(Graphic)
            ' The flattened path is cloned and flattened again with CurveCloseness, so the
            ' graphic's own MainPathFlattened keeps its state.
            Dim Flat As GraphicsPath = CType(Graphic.MainPathFlattened.Clone(), GraphicsPath)
            Flat.Flatten(New Matrix(), Graphic.CurveCloseness)
            Points = Flat.PathPoints.ToList()
            ' Every flattened point is typed "EndPoint", matching the line segments it now forms.
            Types = Enumerable.Repeat("EndPoint", Points.Count).ToList()
        End If
        For Rail = 0 To 1
            ' The outside width is negated so that rail 1 falls on the other side of the path.
            Dim Width As Single = If(Rail = 0, Graphic.SatinWidthInside, -Graphic.SatinWidthOutside)
            Graphic.ChildGraphic(Rail).PathPoints = OffsetPoints(Points, Graphic.Closed, Width)
            ' Each rail gets its own copy of the type list.
            Graphic.ChildGraphic(Rail).PointTypes = New List(Of String)(Types)
            If Graphic.Closed Then
                ' The first offset point is appended again, with type "EndPoint", so the rail
                ' closes.
                Graphic.ChildGraphic(Rail).PathPoints.Add(Graphic.ChildGraphic(Rail).PathPoints(0))
                Graphic.ChildGraphic(Rail).PointTypes.Add("EndPoint")
            End If
        Next
    End Sub

    ''' <summary>
    ''' Moves each point Width along the normal (-dY, dX) of the polygon's edges. Where two edges
    ''' meet, the point goes to where both offset edges cross (at most four widths away), so every
    ''' edge keeps its direction; repeated points are skipped when finding the edges.
    ''' </summary>
    Private Function OffsetPoints(Points As List(Of PointF), Closed As Boolean, Width As Single) As List(Of PointF)
        Dim Result As New List(Of PointF)
        For i = 0 To Points.Count - 1
            ' Before and After are unit directions of the edges into and out of the point. At an
            ' open end one of them is empty, and the other alone sets the direction.
            Dim Before As PointF = EdgeDirection(Points, i, -1, Closed)
            Dim After As PointF = EdgeDirection(Points, i, 1, Closed)
            ' The normal (-dY, dX) of the summed directions lies along the corner's bisector. For
            ' edges (1, 0) then (0, 1), N is (-1, 1), which normalises to (-0.707, 0.707).
            Dim Nx As Single = -Before.Y - After.Y, Ny As Single = Before.X + After.X
            Dim Length As Single = CSng(Math.Sqrt(Nx * Nx + Ny * Ny))
            Dim Factor As Single = 0
            ' When the two edges double straight back, the sum has no length and the point is left
            ' where it is.
            If Length > 0.000001 Then
                Nx /= Length : Ny /= Length
                ' Cosine of the angle between this normal and the normal of either edge.
                Dim Cosine As Single = If(Before.IsEmpty, -After.Y * Nx + After.X * Ny, -Before.Y * Nx + Before.X * Ny)
                ' Moving 1 / cosine along the bisector puts both offset edges exactly Width from
                ' the originals: the right-angle corner above has cosine 0.707 and moves 1.414
                ' widths. The 0.25 floor stops very sharp corners at four widths.
                Factor = 1 / Math.Max(Cosine, 0.25F)
            End If
            Result.Add(New PointF(Points(i).X + Nx * Width * Factor, Points(i).Y + Ny * Width * Factor))
        Next
        Return Result
    End Function

    ''' <summary>
    ''' Unit direction of the edge from the nearest different point before Index (Stepping -1) to
    ''' it, or from it to the nearest different point after it (Stepping 1); empty at an open end.
    ''' </summary>
    Private Function EdgeDirection(Points As List(Of PointF), Index As Integer, Stepping As Integer, Closed As Boolean) As PointF
        Dim j As Integer = Index
        ' At most Count - 1 steps are taken, enough to reach every other point once. A closed path
        ' wraps around the ends; an open one stops at them.
        For Tries = 1 To Points.Count - 1
            j += Stepping
            If j < 0 Or j >= Points.Count Then
                If Not Closed Then Exit For
                j = (j + Points.Count) Mod Points.Count
            End If
            ' Multiplying by Stepping makes both directions point along the path; for the edge
            ' before, it gives the vector from the earlier point to this one.
            Dim dX As Single = (Points(j).X - Points(Index).X) * Stepping, dY As Single = (Points(j).Y - Points(Index).Y) * Stepping
            Dim Length As Single = CSng(Math.Sqrt(dX * dX + dY * dY))
            ' Points equal to this one, such as a closing point that repeats the first, have no
            ' length and are skipped in favour of the next.
            If Length > 0.000001 Then Return New PointF(dX / Length, dY / Length)
        Next
        Return PointF.Empty
    End Function

    ''' <summary>
    ''' Extent(0) is the centre of the fill's box, the point the fill is turned about, and
    ''' Extent(1) to (4) are the box's corners: top left, top right, bottom right, bottom left. The
    ''' box holds the outline and its added and hole children, since all of them shape the fill
    ''' region, and is one unit larger on every side, so each column's first and last rows lie
    ''' outside the region and every run of covered rows has a start and an end.
    ''' </summary>
    Public Sub GetBoundingBox(Graphic As GraphicOject, ByRef Extent() As PointF)
        ' Angle 0 gives the plain box, with the centre of the drawn shape in Extent(0).
        GetBoundingBox(Graphic, Extent, 0)
    End Sub

    ''' <summary>
    ''' The same box after the fill is turned by Angle about Extent(0), the centre of the unturned
    ''' box.
    ''' </summary>
    Public Sub GetBoundingBox(Graphic As GraphicOject, ByRef Extent() As PointF, Angle As Single)
        ' The outline and every added or hole child go into one path, so a single box holds them
        ' all.
        Dim Outline As New GraphicsPath
        Outline.AddPath(Graphic.MainPathFlattened, False)
        For Each Child In Graphic.ChildGraphic
            If Child.IsAdded Or Child.IsHole Then Outline.AddPath(Child.MainPathFlattened, False)
        Next
        Dim Box As RectangleF = Outline.GetBounds()
        ' The centre comes from the unturned box, so the fill turns about the same point at any
        ' angle.
        Dim Centre As New PointF(Box.X + Box.Width / 2, Box.Y + Box.Height / 2)
        Dim Turn As New Matrix
        Turn.RotateAt(Angle, Centre)
        ' Turning the collected path and taking its bounds again gives the box in the turned
        ' frame. A box 10 wide and 4 high at the origin, turned by 90 about (5, 2), spans X 3 to 7
        ' and Y -3 to 7. Inflate(1, 1) then widens that to X 2 to 8 and Y -4 to 8.
        Outline.Transform(Turn)
        Box = Outline.GetBounds()
        Box.Inflate(1, 1)
        ' Extent must have at least five entries.
        Extent(0) = Centre
        Extent(1) = New PointF(Box.Left, Box.Top)
        Extent(2) = New PointF(Box.Right, Box.Top)
        Extent(3) = New PointF(Box.Right, Box.Bottom)
        Extent(4) = New PointF(Box.Left, Box.Bottom)
    End Sub

    ''' <summary>
    ''' Moves the section whose first stitch is nearest to the last stitch of section Index to
    ''' Index + 1, keeping the order of the others. Called for each Index in turn, this sews each
    ''' section after the nearest one left. The number of sections does not change.
    ''' </summary>
    Public Sub OrderPointColSectionList(Index As Integer, Groups As List(Of PointColumnGroup), Graphic As GraphicOject)
        ' Nearest starts at Index + 1, and only a strictly shorter distance replaces it, so among
        ' equal distances the earliest section wins.
        Dim Nearest As Integer = Index + 1, NearestDistance As Single = Single.MaxValue
        For k = Index + 1 To Groups.Count - 1
            Dim Distance As Single = PointDistance(GroupEndPoint(Groups(Index)), GroupStartPoint(Groups(k)))
            If Distance < NearestDistance Then
                Nearest = k
                NearestDistance = Distance
            End If
        Next
        ' Removing and reinserting moves the sections between Index + 1 and the old place one
        ' position on, keeping their order.
        Dim Group As PointColumnGroup = Groups(Nearest)
        Groups.RemoveAt(Nearest)
        Groups.Insert(Index + 1, Group)
    End Sub

    ''' <summary>
    ''' Joins each section to the one before it when it can be sewn straight on: its first column
    ''' is the next column over (one column spacing on, give or take half) and the step from the
    ''' earlier section's last stitch to its first stitch is no longer than a stitch.
    ''' </summary>
    Public Sub GroupColSectionList(Groups As List(Of PointColumnGroup), Graphic As GraphicOject)
        Dim k As Integer = 0
        ' k is not advanced after a merge, so the grown section can take the next one too; the
        ' loop moves on only when no join is made.
        Do While k < Groups.Count - 1
            Dim LastPoint As PointF = GroupEndPoint(Groups(k)), NextPoint As PointF = GroupStartPoint(Groups(k + 1))
            Dim Spacing As Single = Groups(k).Columns.Last.ColumnSpacing
            Dim Gap As Single = Math.Abs(NextPoint.X - LastPoint.X)
            ' The column gap must be more than half a spacing and at most one and a half. With
            ' spacing 4, a gap above 2 and up to 6 joins. The step between the two stitches must
            ' also be at most StichLength.
            If Gap > Spacing / 2 And Gap <= Spacing * 1.5 And PointDistance(LastPoint, NextPoint) <= Graphic.StichLength Then
                Groups(k).Columns.AddRange(Groups(k + 1).Columns)
                Groups.RemoveAt(k + 1)
            Else
                k += 1
            End If
        Loop
    End Sub

    ''' <summary>
    ''' A "Combine" pair from SectionSorting: section Merge's columns are sewn after section Keep's,
    ''' and Merge goes. A pair naming a section that is not there is passed over.
    ''' </summary>
    Public Sub GroupColSectionList(Groups As List(Of PointColumnGroup), Keep As Integer, Merge As Integer)
        ' Equal or out-of-range numbers leave the list as it is. After RemoveAt, every section
        ' after Merge moves down one place.
        If Keep = Merge Or Keep < 0 Or Merge < 0 Or Keep >= Groups.Count Or Merge >= Groups.Count Then Exit Sub
        Groups(Keep).Columns.AddRange(Groups(Merge).Columns)
        Groups.RemoveAt(Merge)
    End Sub

    ' First and last stitch of a section, in the order its columns are sewn.
    Private Function GroupStartPoint(Group As PointColumnGroup) As PointF
        ' Columns without points are skipped; the first point of the first column that has any is
        ' the section's first stitch.
        Return Group.Columns.First(Function(C) C.Points.Count > 0).Points.First
    End Function

    Private Function GroupEndPoint(Group As PointColumnGroup) As PointF
        ' Likewise, the last point of the last column with points is the section's last stitch.
        Return Group.Columns.Last(Function(C) C.Points.Count > 0).Points.Last
    End Function

    Private Function PointDistance(A As PointF, B As PointF) As Single
        Return CSng(Math.Sqrt((A.X - B.X) ^ 2 + (A.Y - B.Y) ^ 2))
    End Function

    ''' <summary>
    ''' Scales a lettering letter's part, its children and jump anchors about the origin, where the
    ''' letters are laid out from, and marks it for rebuilding so its stitches follow the scale.
    ''' </summary>
    Public Sub ScaleOnlyThisGraphic(Graphic As GraphicOject, Scale As Single)
        ' Each point is scaled about the origin, so (10, 5) with scale 2 becomes (20, 10), and the
        ' lists are replaced by new ones.
        Graphic.PathPoints = Graphic.PathPoints.Select(Function(P) New PointF(P.X * Scale, P.Y * Scale)).ToList()
        Graphic.JumpAnchorPoints = Graphic.JumpAnchorPoints.Select(Function(P) New PointF(P.X * Scale, P.Y * Scale)).ToList()
        For Each Child In Graphic.ChildGraphic
            ' Children are scaled the same way, all the way down.
            ScaleOnlyThisGraphic(Child, Scale)
        Next
        ' The flags mark the path and the stitches as needing to be rebuilt from the scaled
        ' points.
        Graphic.PathNeedsUpdate = True
        Graphic.StichesNeedUpdate = True
    End Sub

End Class
