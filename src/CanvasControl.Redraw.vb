Imports System.Drawing.Drawing2D

Partial Public Class CanvasControl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Redraws the whole canvas. While an object is being drawn it is drawn too, with its rubber
    ''' band to the mouse, so a repaint in the middle of a drawing keeps it on screen.
    ''' </summary>
    Public Sub RedrawJustObjects()
        Select Case CurrentMode
            Case "Creating", "CreatingColumn", "Image", "AddingSectionStartPath", "AddingJumpAnchorPoints"
                RedrawAll(MyCurrentGraphObject)
            Case Else
                RedrawAll(Nothing)
        End Select
    End Sub

    ''' <summary>
    ''' Draws the hoop grid, every object, the object being drawn (Graphic, may be Nothing) with its
    ''' rubber band, the ruler and the guide marker onto StartUp.OffScreenBitmap, then copies it onto
    ''' the control. When UpdateThumbnailGrid is set, or its rows no longer match the objects, the document's
    ''' thumbnail grid is refilled, one row per object in list order; otherwise only its checks follow.
    ''' </summary>
    Public Sub RedrawAll(Graphic As GraphicOject)
        Try
            If Width <= 0 Or Height <= 0 Then Exit Sub
            If IsNothing(OffScreenBitmap) OrElse OffScreenBitmap.Size <> Size Then OffScreenBitmap = New Bitmap(Width, Height)
            Dim MousePoint As PointF = CurrentTransformedMousePoint
            If MyTopForm.SnapToHoopMenu.Checked Then MousePoint = CurrentSnapToGridTransformedMousePoint
            Dim ScreenMatrix As New Matrix
            ScreenMatrix.Translate(CanvasStartX, CanvasStartY)
            ScreenMatrix.Scale(CurrentZoomValue, CurrentZoomValue)
            Dim Thumbnails As New List(Of Bitmap)
            Dim Document As MyDocument = TryCast(FindForm(), MyDocument)
            If Not IsNothing(Document) AndAlso Document.GraphicObjectThumbnailGrid.Rows.Count <> MyGraphicObjects.Count Then UpdateThumbnailGrid = True
            Dim NumberOfStitches As Integer
            Dim MovieStitchesLeft As Integer = MovieStitch

            Using g As Graphics = Graphics.FromImage(OffScreenBitmap)
                g.Clear(BackColor)
                If MyTopForm.GridLinesMenu.Checked Then DrawHoopGrid(g, ScreenMatrix)

                For Each MyGraphicObject As GraphicOject In MyGraphicObjects
                    Dim DrawControlPoints As Boolean = MyGraphicObject.Selected Or MyTopForm.ShowAllHandlesMenu.Checked
                    ' Handles exist only for objects drawn with them; an object that gains them is rebuilt.
                    If Not DrawControlPoints Or MyGraphicObject.Hide Then MyGraphicObject.HandlePath.Clear()
                    If DrawControlPoints And MyGraphicObject.HandlePath.Count < MyGraphicObject.PathPoints.Count Then MyGraphicObject.PathNeedsUpdate = True
                    ' Any bitmap asks RedrawPathAlreadyCreated for a thumbnail and is replaced by it.
                    Dim Thumbnail As Bitmap = Nothing
                    If UpdateThumbnailGrid Then Thumbnail = New Bitmap(1, 1)
                    ' While the stitch simulator plays, this call only rebuilds, and the object is then
                    ' drawn with just the stitches sewn so far.
                    RedrawPathAlreadyCreated(MyGraphicObject, If(PlayingMovieNow, Nothing, g), DrawControlPoints, Thumbnail)
                    If PlayingMovieNow Then DrawMovieFrame(MyGraphicObject, g, DrawControlPoints, MovieStitchesLeft)
                    Thumbnails.Add(Thumbnail)
                    If Not MyGraphicObject.ConstructionLine Then
                        If MyGraphicObject.TypeOfStichLine = "Cutwork" Then
                            For Each Child As GraphicOject In MyGraphicObject.ChildGraphic
                                NumberOfStitches += Child.StichLinePoints.Count
                            Next
                        Else
                            NumberOfStitches += MyGraphicObject.StichLinePoints.Count
                        End If
                    End If
                Next

                If Not IsNothing(Graphic) Then
                    Try
                        If CurrentMode = "AddingJumpAnchorPoints" Then
                            DrawJumpAnchorPreview(Graphic, g, FromGraphicId, ToGraphicID)
                        Else
                            Graphic.PathNeedsUpdate = True
                            RedrawPathAlreadyCreated(Graphic, g, True, Nothing)
                            DrawRubberBand(Graphic, g, ScreenMatrix, MousePoint)
                        End If
                    Catch ex As Exception
                    End Try
                End If

                If MyTopForm.RulerMenu.Checked Then DrawRuler(g)
                If MyTopForm.StitchDistanceGuideMarkerMenu.Checked Then
                    Dim Radius As Single = AppSettings.Defaults.StitchDistanceGuideMarker * CurrentZoomValue
                    g.DrawEllipse(Pens.DarkOrange, CurrentMousePoint.X - Radius, CurrentMousePoint.Y - Radius, 2 * Radius, 2 * Radius)
                End If
            End Using

            Using ControlGraphics As Graphics = CreateGraphics()
                ControlGraphics.DrawImageUnscaled(OffScreenBitmap, 0, 0)
            End Using

            ' The status bar shows the current document; Y is shown growing upward, as the dialogs show it.
            If Me Is MyNewCurrentDocument.MyCanvasControl Then
                MyTopForm.XPosStatusBar.Text = "X " & Format(MousePoint.X, "0")
                MyTopForm.YPosStatusBar.Text = "Y " & Format(-MousePoint.Y, "0")
                MyTopForm.NumberOfStiches.Text = If(PlayingMovieNow, MovieState, CStr(NumberOfStitches))
            End If

            If Not IsNothing(Document) Then
                With Document.GraphicObjectThumbnailGrid
                    If UpdateThumbnailGrid Then
                        .Rows.Clear()
                        For i = 0 To MyGraphicObjects.Count - 1
                            .Rows.Add(MyGraphicObjects(i).Selected, MyGraphicObjects(i).Hide, MyGraphicObjects(i).ID, Thumbnails(i))
                            .Rows(i).Height = 60
                        Next
                        UpdateThumbnailGrid = False
                    Else
                        For i = 0 To MyGraphicObjects.Count - 1
                            .Rows(i).Cells(0).Value = MyGraphicObjects(i).Selected
                            .Rows(i).Cells(1).Value = MyGraphicObjects(i).Hide
                            .Rows(i).Cells(2).Value = MyGraphicObjects(i).ID
                        Next
                    End If
                End With
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The hoop (AppSettings.Grid, centred on the design origin) with its minor and major division
    ''' lines and the centre lines.
    ''' </summary>
    Private Sub DrawHoopGrid(g As Graphics, ScreenMatrix As Matrix)
        Dim HalfWidth As Single = AppSettings.Grid.Width / 2
        Dim HalfHeight As Single = AppSettings.Grid.Height / 2
        GridHoopLine.Reset()
        GridMinorLine.Reset()
        GridMajorLine.Reset()
        GridCenterLine.Reset()
        GridHoopLine.AddRectangle(New RectangleF(-HalfWidth, -HalfHeight, AppSettings.Grid.Width, AppSettings.Grid.Height))
        ' Minor lines closer than 3 pixels are left out.
        If AppSettings.Grid.MinorDivision * CurrentZoomValue >= 3 Then AddGridLines(GridMinorLine, AppSettings.Grid.MinorDivision, HalfWidth, HalfHeight)
        AddGridLines(GridMajorLine, AppSettings.Grid.MajorDivision, HalfWidth, HalfHeight)
        GridCenterLine.AddLine(-HalfWidth, 0, HalfWidth, 0)
        GridCenterLine.StartFigure()
        GridCenterLine.AddLine(0, -HalfHeight, 0, HalfHeight)
        For Each GridPath As GraphicsPath In {GridHoopLine, GridMinorLine, GridMajorLine, GridCenterLine}
            GridPath.Transform(ScreenMatrix)
        Next
        g.DrawPath(Pens.Gainsboro, GridMinorLine)
        g.DrawPath(Pens.Silver, GridMajorLine)
        g.DrawPath(Pens.Gray, GridCenterLine)
        g.DrawPath(Pens.Black, GridHoopLine)
    End Sub

    Private Sub AddGridLines(GridPath As GraphicsPath, Division As Single, HalfWidth As Single, HalfHeight As Single)
        If Division <= 0 Then Exit Sub
        For n = 1 To CInt(Math.Floor(HalfWidth / Division))
            For Each X As Single In {n * Division, -n * Division}
                GridPath.StartFigure()
                GridPath.AddLine(X, -HalfHeight, X, HalfHeight)
            Next
        Next
        For n = 1 To CInt(Math.Floor(HalfHeight / Division))
            For Each Y As Single In {n * Division, -n * Division}
                GridPath.StartFigure()
                GridPath.AddLine(-HalfWidth, Y, HalfWidth, Y)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Scales along the top and left edges in the hoop's unit, counted from the design origin, with
    ''' Y growing upward. Ticks at the minor divisions, longer labelled ticks at the major ones.
    ''' </summary>
    Private Sub DrawRuler(g As Graphics)
        Dim UnitSize As Single = 10
        If AppSettings.Grid.Units = UnitOfMeasurement.Centimeter Then UnitSize = 100
        If AppSettings.Grid.Units = UnitOfMeasurement.Inch Then UnitSize = 254
        Dim Minor As Single = AppSettings.Grid.MinorDivision
        Dim Major As Single = AppSettings.Grid.MajorDivision
        g.FillRectangle(Brushes.WhiteSmoke, 0, 0, Width, 20)
        g.FillRectangle(Brushes.WhiteSmoke, 0, 0, 20, Height)
        If Minor <= 0 Or Major <= 0 Then Exit Sub
        ' Labels at least 40 pixels apart.
        Dim LabelEvery As Integer = CInt(Math.Ceiling(40 / (Major * CurrentZoomValue)))
        For Axis = 0 To 1
            Dim Start As Single = If(Axis = 0, CanvasStartX, CanvasStartY)
            Dim Length As Single = If(Axis = 0, Width, Height)
            For n = CLng(Math.Ceiling(-Start / CurrentZoomValue / Minor)) To CLng(Math.Floor((Length - Start) / CurrentZoomValue / Minor))
                Dim Design As Single = n * Minor
                Dim Screen As Single = Start + Design * CurrentZoomValue
                Dim MajorNumber As Long = CLng(Math.Round(Design / Major))
                Dim IsMajor As Boolean = Math.Abs(Design / Major - MajorNumber) < 0.01
                If IsMajor Or Minor * CurrentZoomValue >= 3 Then
                    Dim Tick As Single = If(IsMajor, 10, 4)
                    If Axis = 0 Then g.DrawLine(Pens.Black, Screen, 20 - Tick, Screen, 20) Else g.DrawLine(Pens.Black, 20 - Tick, Screen, 20, Screen)
                    If IsMajor And MajorNumber Mod LabelEvery = 0 Then
                        Dim Label As String = Format(If(Axis = 0, Design, -Design) / UnitSize, "0.##")
                        If Axis = 0 Then g.DrawString(Label, Font, Brushes.Black, Screen + 1, 0) Else g.DrawString(Label, Font, Brushes.Black, 0, Screen + 1)
                    End If
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' The segment still being placed, from the last end point through any control points already
    ''' placed to the mouse: a line, or a Bézier once control points are placed. In column mode it
    ''' runs on the rail being placed (even CurrentColumnPoint inside, odd outside).
    ''' </summary>
    Private Sub DrawRubberBand(Graphic As GraphicOject, g As Graphics, ScreenMatrix As Matrix, MousePoint As PointF)
        Dim Rail As GraphicOject = Graphic
        If CurrentMode = "CreatingColumn" And Graphic.ChildGraphic.Count > 1 Then Rail = Graphic.ChildGraphic(If(IsOdd(CurrentColumnPoint), 1, 0))
        If Rail.PathPoints.Count = 0 Then Exit Sub
        Dim Band As New List(Of PointF)
        For i = Math.Max(Rail.PointTypes.LastIndexOf("EndPoint"), 0) To Rail.PathPoints.Count - 1
            Band.Add(Rail.PathPoints(i))
        Next
        Band.Add(MousePoint)
        If Band.Count = 3 Then Band.Insert(2, Band(1))
        Dim BandPath As New GraphicsPath
        If Band.Count = 4 Then BandPath.AddBezier(Band(0), Band(1), Band(2), Band(3)) Else BandPath.AddLines(Band.ToArray)
        BandPath.Transform(ScreenMatrix)
        g.DrawPath(CreationPen, BandPath)
    End Sub

    ''' <summary>
    ''' Builds MainPath and MainPathFlattened afresh in design units from PathPoints and PointTypes:
    ''' E,C,C,E is a Bézier, E,E a line. Control points not yet followed by their end point are left
    ''' out. Children are not touched.
    ''' </summary>
    Public Sub CreatePaths(Graphic As GraphicOject)
        Graphic.MainPath = New GraphicsPath
        Dim i As Integer = 0
        Do While i < Graphic.PathPoints.Count - 1
            If Graphic.PointTypes(i + 1) = "ControlPoint" Then
                If i + 3 >= Graphic.PathPoints.Count Then Exit Do
                Graphic.MainPath.AddBezier(Graphic.PathPoints(i), Graphic.PathPoints(i + 1), Graphic.PathPoints(i + 2), Graphic.PathPoints(i + 3))
                i += 3
            Else
                Graphic.MainPath.AddLine(Graphic.PathPoints(i), Graphic.PathPoints(i + 1))
                i += 1
            End If
        Loop
        If Graphic.Closed Then Graphic.MainPath.CloseFigure()
        Graphic.MainPathFlattened = CType(Graphic.MainPath.Clone, GraphicsPath)
    End Sub

    ''' <summary>
    ''' Draws the handles (already in screen coordinates), the one under the mouse with
    ''' IsOverHandlePen, and their indices when Handle IDs is checked. The handle under the mouse
    ''' becomes Graphic.OverThisHandle.
    ''' </summary>
    Public Sub HighlightWhichHandleOver(Graphic As GraphicOject, g As Graphics)
        For i = 0 To Math.Min(Graphic.HandlePath.Count, Graphic.PathPoints.Count) - 1
            If Graphic.HandlePath(i).IsVisible(CurrentMousePoint) Then
                Graphic.OverThisHandle = i
                g.DrawPath(IsOverHandlePen, Graphic.HandlePath(i))
            Else
                g.DrawPath(HandlePen, Graphic.HandlePath(i))
            End If
            If MyTopForm.HandleIDsMenu.Checked Then
                Dim Bounds As RectangleF = Graphic.HandlePath(i).GetBounds
                g.DrawString(CStr(i), Font, Brushes.Black, Bounds.Right, Bounds.Bottom)
            End If
        Next
    End Sub

    ''' <summary>
    ''' A copy of the image with its alpha scaled by Opacity (0 transparent, 1 as it is).
    ''' </summary>
    Public Function SetImageOpacity(MyImage As Image, Opacity As Single) As Image
        Dim Faded As New Bitmap(MyImage.Width, MyImage.Height)
        Dim MyColorMatrix As New Imaging.ColorMatrix
        MyColorMatrix.Matrix33 = Opacity
        Dim Attributes As New Imaging.ImageAttributes
        Attributes.SetColorMatrix(MyColorMatrix)
        Using g As Graphics = Graphics.FromImage(Faded)
            g.DrawImage(MyImage, New Rectangle(0, 0, MyImage.Width, MyImage.Height), 0, 0, MyImage.Width, MyImage.Height, GraphicsUnit.Pixel, Attributes)
        End Using
        Return Faded
    End Function

End Class
