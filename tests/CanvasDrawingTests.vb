''' <summary>
''' Checks what the canvas draws and how its screen geometry follows design coordinates. Objects are
''' made with Draw, or by filling MyCurrentGraphObject and finishing it through the top form. The
''' tests then read the paths, which are held in screen coordinates, along with the off-screen
''' bitmap, the status bar and the thumbnail grid. ToScreen computes the pixel each design point
''' should land on from the canvas origin and zoom, so the assertions hold at whatever origin and
''' zoom a new document starts with. Tests that flip shared menu state click it back before they
''' end.
''' </summary>
Public Class CanvasDrawingTests

    ''' <summary>
    ''' Screen position is the canvas origin plus the design point times the zoom; for example, with
    ''' CanvasStartX 400 and zoom 2, design X 150 lands on pixel 700.
    ''' </summary>
    Private Function ToScreen(Canvas As CanvasControl, P As PointF) As PointF
        Return New PointF(Canvas.CanvasStartX + P.X * Canvas.CurrentZoomValue, Canvas.CanvasStartY + P.Y * Canvas.CurrentZoomValue)
    End Function

    <Fact>
    Public Sub RedrawOfAStitchedLineDrawsItsStitchesPathAndHandles()
        Dim Canvas = NewDocument().MyCanvasControl
        ' The path is 300 + 200 = 500 design units long, so 15 to 25 stitches allows a spacing of
        ' roughly 20 to 33 units without fixing the exact stitch length.
        Dim G = Draw(Canvas, "Single", False, New PointF(0, 0), New PointF(300, 0), New PointF(300, 200))
        Assert.InRange(G.StichLinePoints.Count, 15, 25)
        Assert.True(G.StichPath.PointCount > 0)
        ' MainPath is compared with the screen position of the last design point, so the path is
        ' expected in screen pixels and not in design units.
        Assert.Equal(ToScreen(Canvas, New PointF(300, 200)), G.MainPath.PathPoints.Last)
        Assert.Equal(3, G.HandlePath.Count)
        Assert.Equal(CStr(G.StichLinePoints.Count), StartUp.MyTopForm.NumberOfStiches.Text)
        Dim Middle = ToScreen(Canvas, New PointF(150, 0))
        ' The middle of the first segment, design (150, 0), must not be the back colour, which
        ' shows the line was actually painted into the off-screen bitmap.
        Assert.NotEqual(Canvas.BackColor.ToArgb, StartUp.OffScreenBitmap.GetPixel(CInt(Middle.X), CInt(Middle.Y)).ToArgb)

        ' Putting the mouse on the third point and redrawing makes the object record that handle
        ' as hovered; handles are counted from 0, so the third point is 2.
        Canvas.CurrentMousePoint = ToScreen(Canvas, New PointF(300, 200))
        Canvas.RedrawJustObjects()
        Assert.Equal(2, G.OverThisHandle)
    End Sub

    <Fact>
    Public Sub AsDrawnCurveFollowsItsBezierAndZoomRescalesIt()
        Dim Canvas = NewDocument().MyCanvasControl
        Canvas.CreateNewGraphObject()
        With Canvas.MyCurrentGraphObject
            .TypeOfStichLine = "AsDrawnSingle"
            ' One cubic Bezier segment: an end point, two control points, then the closing end
            ' point, matching the four point types below.
            .PathPoints.AddRange({New PointF(0, 0), New PointF(0, 100), New PointF(100, 100), New PointF(100, 0)})
            .PointTypes.AddRange({"EndPoint", "ControlPoint", "ControlPoint", "EndPoint"})
        End With
        Canvas.CurrentMode = "Creating"
        StartUp.MyTopForm.DoneDrawingAddGraphicToList()
        Dim G = Canvas.MyGraphicObjects.Last
        Assert.Equal(4, G.StichLinePoints.Count)
        ' 3 is the GDI+ Bezier point type, so the point after the start is still stored as a curve
        ' point.
        Assert.Equal(CByte(3), G.MainPathFlattened.PathTypes(1))
        Dim Width = G.MainPath.GetBounds.Width
        StartUp.MyTopForm.ZoomIn()
        ' ZoomIn rescales the stored screen path by 1.1; a width of 100 pixels should become 110,
        ' compared to two decimal places.
        Assert.Equal(Width * 1.1, G.MainPath.GetBounds.Width, 2)
    End Sub

    <Fact>
    Public Sub ObjectBeingDrawnShowsItsRubberBandToTheMouse()
        Dim Canvas = NewDocument().MyCanvasControl
        StartUp.MyTopForm.LineButtonMode()
        Canvas.MyCurrentGraphObject.PathPoints.Add(New PointF(0, 0))
        Canvas.MyCurrentGraphObject.PointTypes.Add("EndPoint")
        ' The mouse is at design (0, 200) while the line has only its first point at the origin,
        ' so the segment to the mouse is still rubber band.
        Canvas.CurrentTransformedMousePoint = New PointF(0, 200)
        Canvas.RedrawAll(Canvas.MyCurrentGraphObject)
        Dim Middle = ToScreen(Canvas, New PointF(0, 100))
        ' The rubber band's midpoint, design (0, 100), is painted pure red. The status bar shows
        ' the mouse Y with its sign flipped, so 200 reads as -200.
        Assert.Equal(Color.Red.ToArgb, StartUp.OffScreenBitmap.GetPixel(CInt(Middle.X), CInt(Middle.Y)).ToArgb)
        Assert.Equal("Y -200", StartUp.MyTopForm.YPosStatusBar.Text)
        ' Ends the line that LineButtonMode began.
        StartUp.MyTopForm.DoneDrawingAddGraphicToList()
    End Sub

    <Fact>
    Public Sub ThumbnailRowsListTheObjectsAndFollowSelectAndHide()
        Dim Document = NewDocument()
        Dim Canvas = Document.MyCanvasControl
        Draw(Canvas, "Single", False, New PointF(0, 0), New PointF(200, 0))
        Draw(Canvas, "AsDrawnSingle", False, New PointF(0, 50), New PointF(100, 150), New PointF(200, 50))
        Dim Rows = Document.GraphicObjectThumbnailGrid.Rows
        ' One thumbnail row per object, in the order the objects were drawn.
        Assert.Equal(2, Rows.Count)
        Assert.Equal(2.0F, Rows(1).Cells(2).Value)
        Assert.True(CType(Rows(1).Cells(3).Value, Bitmap).Height > 100)

        ' Selecting the first object and hiding the second must show up, after a redraw, in column
        ' 0 of row 0 and column 1 of row 1.
        Canvas.MyGraphicObjects(0).Selected = True
        Canvas.MyGraphicObjects(1).Hide = True
        Canvas.RedrawJustObjects()
        Assert.True(Rows(0).Cells(0).Value)
        Assert.True(Rows(1).Cells(1).Value)
    End Sub

    <Fact>
    Public Sub LayerItemsToggleAndPanToCenterRecentres()
        Dim Canvas = NewDocument().MyCanvasControl
        Dim G = Draw(Canvas, "Single", False, New PointF(0, 0), New PointF(200, 0))
        For Each Item In {StartUp.MyTopForm.StitchStartStopMenu, StartUp.MyTopForm.HandleIDsMenu, StartUp.MyTopForm.JumpStichesMenu, StartUp.MyTopForm.StitchDistanceGuideMarkerMenu, StartUp.MyTopForm.RulerMenu}
            Dim Before = Item.Checked
            ' Each layer item must flip its check on a click; the second click restores it so
            ' later tests see the menu as it was.
            Item.PerformClick()
            Assert.NotEqual(Before, Item.Checked)
            Item.PerformClick()
        Next

        Canvas.CanvasStartX = 5
        Canvas.CanvasStartY = 7
        StartUp.MyTopForm.PanToCenterMenu.PerformClick()
        ' Pan to centre moves the canvas origin to the middle of the control, so the line's first
        ' point, design (0, 0), lands on the centre whatever the zoom.
        Assert.Equal(CSng(Canvas.Width / 2), Canvas.CanvasStartX)
        Assert.Equal(New PointF(Canvas.Width / 2, Canvas.Height / 2), G.MainPath.PathPoints(0))
    End Sub

    <Fact>
    Public Sub ImageOpacityScalesTheAlpha()
        Dim Canvas = NewDocument().MyCanvasControl
        Dim Image As New Bitmap(4, 4)
        Image.SetPixel(1, 1, Color.Red)
        ' The new bitmap is transparent except for one opaque red pixel, and only that pixel is
        ' checked.
        Dim Faded = CType(Canvas.SetImageOpacity(Image, 0.5), Bitmap)
        ' Half of alpha 255 is 127.5, so 120 to 135 allows for rounding; the colour channels keep
        ' their value.
        Assert.InRange(CInt(Faded.GetPixel(1, 1).A), 120, 135)
        Assert.InRange(CInt(Faded.GetPixel(1, 1).R), 250, 255)
    End Sub

End Class
