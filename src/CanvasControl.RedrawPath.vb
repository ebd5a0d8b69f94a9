' Draws one graphic object onto an off-screen Graphics and, when a thumbnail bitmap is passed,
' rebuilds that thumbnail from the object's stitches or image. Outline and handle paths are
' rebuilt only while PathNeedsUpdate is set, and stitches only while StichesNeedUpdate is set;
' each flag is cleared afterwards so later calls reuse the cached paths. All paths are built in
' design units and moved to screen space by one matrix that scales by CurrentZoomValue and shifts
' by the canvas origin. Embroidery-font objects recurse into their children and then build one
' combined thumbnail. Menu items on the top form decide which layers are drawn: stitch lines,
' jumps, start and stop markers, path points and construction lines.
Imports System.Drawing.Drawing2D

Partial Public Class CanvasControl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Graphic and ThumbNailBitMap are ByRef: a new thumbnail replaces the caller's bitmap, and
    ''' passing Nothing skips all thumbnail work. Every draw onto OffScreenGraphics is guarded, so
    ''' passing Nothing still refreshes the cached paths and thumbnail without drawing anything.
    ''' </summary>
    Public Sub RedrawPathAlreadyCreated(ByRef Graphic As GraphicOject, ByRef OffScreenGraphics As Graphics,
                                      ByVal DrawControlPoints As Boolean, ByRef ThumbNailBitMap As Bitmap)
        ' AdjustedStartTime holds the tick count at the start of each timed phase, and each phase
        ' appends "label elapsed:" to TimesRedrawingGraphics.
        Dim AdjustedStartTime As Integer
        Dim FoundPreviousStitch As Boolean
        ' Starts at 0 on every call, so section colours always begin with the first palette entry.
        Dim SectionColorIndex As Integer
        ' A hidden object keeps its flags and its thumbnail, so its paths are rebuilt on the first
        ' redraw after it is shown again.
        If Graphic.Hide Then Exit Sub


        ' Font objects have no stitching of their own. Each child is drawn through this same
        ' method, and the combined thumbnail built below then replaces any thumbnail a child
        ' produced.
        If Graphic.TypeOfStichLine = "EmbroideryFont" Then
            For Each ChildObject As GraphicOject In Graphic.ChildGraphic
                ' Children are drawn without control points. The same thumbnail reference is
                ' passed, so a child can replace it before the parent overwrites it.
                RedrawPathAlreadyCreated(ChildObject, OffScreenGraphics, False, ThumbNailBitMap)
            Next
            If Not IsNothing(ThumbNailBitMap) Then
                Dim myGraphicsPath As New GraphicsPath
                Dim myMatrix As New Matrix
                For Each ChildObject As GraphicOject In Graphic.ChildGraphic
                    ' No new figure is started between children, so in the thumbnail the last
                    ' stitch of one child is joined to the first stitch of the next. A child with
                    ' fewer than two stitch points adds no line of its own.
                    For k = 0 To ChildObject.StichLinePoints.Count - 2
                        myGraphicsPath.AddLine(ChildObject.StichLinePoints(k), ChildObject.StichLinePoints(k + 1))
                    Next
                Next
                Dim tRect As RectangleF = myGraphicsPath.GetBounds
                ' The bitmap is 20% larger than the bounds, and the translation below leaves a 10%
                ' margin on each side. For example, bounds of 100 x 50 at (30, 40) give a 120 x 60
                ' bitmap and a shift of (-20, -35), so the path spans 10..110 by 5..55. With no
                ' child stitches, or all of them on one straight line, a side is zero and no bitmap
                ' can be made: the letter keeps a blank thumbnail, as a straight line does.
                Try
                    ThumbNailBitMap = New Bitmap(CInt(tRect.Width * 1.2), CInt(tRect.Height * 1.2))
                Catch ex As Exception
                    ' On failure the whole method returns, and the thumbnail stays as the last
                    ' child left it.
                    Exit Sub
                End Try
                Dim ImageBuffer2 As Graphics = Graphics.FromImage(ThumbNailBitMap)
                ImageBuffer2.SmoothingMode = SmoothingMode.None
                ImageBuffer2.Clear(Me.BackColor)
                myMatrix.Translate(-tRect.Left + 0.1 * tRect.Width, -tRect.Top + 0.1 * tRect.Height)
                myGraphicsPath.Transform(myMatrix)
                ' StichLinePen is a shared field that is replaced here. The thumbnail is drawn 1
                ' pixel wide in the object's colour at design scale, with no zoom applied.
                StichLinePen = New Pen(Graphic.Color, 1)
                ImageBuffer2.DrawPath(StichLinePen, myGraphicsPath)
                ImageBuffer2.Dispose()
                Exit Sub
            End If
            ' With no thumbnail requested, a font object is finished once its children are drawn.
            Exit Sub
        End If

        ' These sizes are in design units and are later multiplied by the zoom, so on screen they
        ' are always 2, 14 and 18 pixels. For example, at zoom 4 the default square is 0.5 units,
        ' which becomes 2 pixels after scaling.
        Dim DefaultPointSize = 2 / CurrentZoomValue
        Dim StartPointSize = 14 / CurrentZoomValue
        Dim EndPointSize = 18 / CurrentZoomValue
        ' Section labels use the font family and style of the zoom text box on the top form.
        Dim myfamily As FontFamily = My.Forms.TopForm.ZoomTextBox.Font.FontFamily
        Dim mystyle As FontStyle = My.Forms.TopForm.ZoomTextBox.Font.Style
        ' The label size is also divided by this control's zoom.
        Dim mySize As Single = 18 / (CurrentZoomValue)

        ' Any exception from here on is swallowed, and the rest of this object's drawing is
        ' skipped. A flag is cleared only after its block finishes, so a block that fails runs
        ' again on the next call.
        Try
            ' An object with no path points draws nothing and keeps its update flags.
            If Graphic.PathPoints.Count <= 0 Then Exit Sub
            Dim myMatrix As New Matrix
            Dim MyPathPoints As New List(Of PointF)
            ' Both calls prepend, so a point is scaled first and then shifted. For example, at
            ' zoom 2 with a canvas start of (10, 20), the point (5, 5) maps to (20, 30). This is
            ' the same mapping used for image placement further down.
            myMatrix.Translate(CanvasStartX, CanvasStartY)
            myMatrix.Scale(CurrentZoomValue, CurrentZoomValue)
            ' The timing log is restarted for every object drawn.
            TimesRedrawingGraphics = ""
            ' The cached MainPath and handle paths already carry the zoom and canvas offset. A
            ' change to either needs PathNeedsUpdate set again, or the old screen positions are
            ' drawn.
            If Graphic.PathNeedsUpdate Then
                AdjustedStartTime = GetTickCount
                ' An automatic satin rebuilds its children as two rails, each a deep copy of the
                ' outline, followed by at most one underlay. The underlay is a copy of the first
                ' underlay child found. MakeSatinRails then works on this list, with the rails at
                ' indexes 0 and 1.
                If (Not Graphic.SatinManual) And Graphic.TypeOfStichLine = "Satin" Then
                    Dim UnderlayList As New List(Of GraphicOject)
                    For Each ChildObject In Graphic.ChildGraphic
                        If ChildObject.IsUnderlay Then
                            UnderlayList.Add(New GraphicOject)
                            UnderlayList.Last.InitializeComponents()
                            ' Deep copies are taken so the kept underlay shares no lists with the
                            ' child objects discarded by the Clear below.
                            UnderlayList.Last.PathPoints = CopyBySerialization(ChildObject.PathPoints)
                            UnderlayList.Last.PointTypes = CopyBySerialization(ChildObject.PointTypes)
                            UnderlayList.Last.TypeOfStichLine = ChildObject.TypeOfStichLine
                            UnderlayList.Last.StichLength = ChildObject.StichLength
                            UnderlayList.Last.IsUnderlay = True
                            Exit For
                        End If
                    Next
                    ' All old children are dropped here, including any second underlay, because
                    ' the loop above stops at the first one.
                    Graphic.ChildGraphic.Clear()
                    Graphic.ChildGraphic.Add(New GraphicOject)
                    Graphic.ChildGraphic.Last.InitializeComponents()
                    Graphic.ChildGraphic.Last.PathPoints = CopyBySerialization(Graphic.PathPoints)
                    Graphic.ChildGraphic.Last.PointTypes = CopyBySerialization(Graphic.PointTypes)
                    Graphic.ChildGraphic.Add(New GraphicOject)
                    Graphic.ChildGraphic.Last.InitializeComponents()
                    Graphic.ChildGraphic.Last.PathPoints = CopyBySerialization(Graphic.PathPoints)
                    Graphic.ChildGraphic.Last.PointTypes = CopyBySerialization(Graphic.PointTypes)
                    For Each ChildObject In UnderlayList
                        Graphic.ChildGraphic.Add(ChildObject)
                    Next
                    MakeSatinRails(Graphic)
                End If
                ' CreatePaths builds MainPath in design units, and the single transform below
                ' moves it to screen space. Transforming the path twice would apply the zoom
                ' twice.
                CreatePaths(Graphic)
                Graphic.MainPath.Transform(myMatrix)
                ' Lettering children keep their own type and cached paths. For every other type,
                ' each child takes the parent's type, is re-initialized and gets its paths
                ' rebuilt.
                If Graphic.TypeOfStichLine <> "Lettering" Then
                    For Each ChildObject In Graphic.ChildGraphic
                        ChildObject.TypeOfStichLine = Graphic.TypeOfStichLine
                        ChildObject.InitializeComponents()
                        CreatePaths(ChildObject)
                    Next
                    ' The screen transform runs in a separate pass, after every child's paths have
                    ' been created.
                    For Each ChildObject In Graphic.ChildGraphic
                        ChildObject.MainPath.Transform(myMatrix)
                    Next
                End If
                TimesRedrawingGraphics &= "Main Path " & GetTickCount - AdjustedStartTime & ":"
                ' Handles are rebuilt only when control points are drawn. There is one HandlePath
                ' per path point, and each is moved to screen space like MainPath.
                If DrawControlPoints Then
                    AdjustedStartTime = GetTickCount
                    CreateHandles(Graphic)
                    For i = 0 To Graphic.PathPoints.Count - 1
                        Graphic.HandlePath(i).Transform(myMatrix)
                    Next
                    If Graphic.TypeOfStichLine <> "Lettering" Then
                        For Each ChildObject In Graphic.ChildGraphic
                            CreateHandles(ChildObject)
                            For i = 0 To ChildObject.PathPoints.Count - 1
                                ChildObject.HandlePath(i).Transform(myMatrix)
                            Next
                        Next
                    End If
                    TimesRedrawingGraphics &= "Cntrl Pt Path " & GetTickCount - AdjustedStartTime & ":"
                End If
                ' This line is reached only if everything above succeeded, so a failure leaves the
                ' flag set and the work is retried on the next call.
                Graphic.PathNeedsUpdate = False

            End If
            ' Image objects never generate stitches, so their StichesNeedUpdate flag simply stays
            ' set.
            If Graphic.StichesNeedUpdate And Not Graphic.ShowImage Then
                AdjustedStartTime = GetTickCount
                CreateTheStiches(Graphic)
                Graphic.StichesNeedUpdate = False
                TimesRedrawingGraphics &= "Stitches " & GetTickCount - AdjustedStartTime & ":"
            End If

            ' The thumbnail code further down sits inside this block, so with the stitch-lines
            ' menu unchecked, or for image objects, no stitch thumbnail is rebuilt.
            If StartUp.MyTopForm.StichLinesMenu.Checked And Not Graphic.ShowImage Then
                ' Construction lines never stitch, so any cached stitch, marker, jump and section
                ' paths are emptied.
                If Graphic.ConstructionLine Then
                    Graphic.StichPath.Reset()
                    Graphic.StichStartPath.Reset()
                    Graphic.StichEndPath.Reset()
                    Graphic.JumpPath.Reset()
                    Graphic.SectionPath.Clear()
                Else
                    ' Cutwork clears the parent's own stitch points, so the parent block below is
                    ' skipped. Each child's points are drawn as small squares in that child's
                    ' colour and are transformed freshly on every redraw.
                    If Graphic.TypeOfStichLine = "Cutwork" Then
                        Graphic.StichLinePoints.Clear()
                        For Each ChildObject In Graphic.ChildGraphic
                            ChildObject.StichPath.Reset()
                            For k = 0 To ChildObject.StichLinePoints.Count - 1
                                ChildObject.StichPath.AddRectangle(New RectangleF(ChildObject.StichLinePoints(k).X - DefaultPointSize / 2,
                                                                         ChildObject.StichLinePoints(k).Y - DefaultPointSize / 2, DefaultPointSize, DefaultPointSize))
                            Next
                            ChildObject.StichPath.Transform(myMatrix)
                            StichLinePen = New Pen(ChildObject.Color, 1)
                            If Not IsNothing(OffScreenGraphics) Then OffScreenGraphics.DrawPath(StichLinePen, ChildObject.StichPath)
                        Next
                    End If
                    ' Unlike MainPath, these stitch paths are reset and rebuilt from the stitch
                    ' points on every redraw, so they always follow the current zoom.
                    If Graphic.StichLinePoints.Count > 0 Then
                        AdjustedStartTime = GetTickCount
                        Graphic.StichPath.Reset()
                        Graphic.StichStartPath.Reset()
                        Graphic.StichEndPath.Reset()
                        Graphic.JumpPath.Reset()
                        Graphic.SectionPath.Clear()
                        ' One empty path is made per SectionOrdering entry. The paths are indexed
                        ' by SectionID, so every SectionID used below must be lower than this
                        ' count.
                        For i = 0 To Graphic.SectionOrdering.Count - 1
                            Graphic.SectionPath.Add(New GraphicsPath)
                        Next
                        ' Fill patterns show their stitch points only as squares, with no
                        ' connecting lines and no jump path.
                        If Graphic.TypeOfStichLine = "FillPattern" Then

                            For I As Integer = 0 To Graphic.StichLinePoints.Count - 1
                                Graphic.StichPath.AddRectangle(New RectangleF(Graphic.StichLinePoints(I).X - DefaultPointSize / 2,
                                                                         Graphic.StichLinePoints(I).Y - DefaultPointSize / 2, DefaultPointSize, DefaultPointSize))
                            Next

                        ElseIf (Graphic.StitchLineInfo.Count > 0) And EditingSectionOrders And Graphic.Selected Then
                            ' Each segment from point i to point i+1 goes to the section of point
                            ' i, and points with SectionID -1 belong to no section. StitchLineInfo
                            ' needs an entry for every stitch point, because the label loop below
                            ' reads all of them.
                            For i = 0 To Graphic.StichLinePoints.Count - 2
                                If Graphic.StitchLineInfo(i).SectionID <> -1 Then
                                    Graphic.SectionPath(Graphic.StitchLineInfo(i).SectionID).AddLine(Graphic.StichLinePoints(i), Graphic.StichLinePoints(i + 1))
                                    If StartUp.MyTopForm.StichPointsMenu.Checked Then
                                        Graphic.SectionPath(Graphic.StitchLineInfo(i).SectionID).AddRectangle(New RectangleF(Graphic.StichLinePoints(i).X - DefaultPointSize / 2,
                                                                                                         Graphic.StichLinePoints(i).Y - DefaultPointSize / 2, DefaultPointSize, DefaultPointSize))
                                    End If

                                End If
                            Next
                            ' Points marked as the middle, start or end of a section get the
                            ' labels "Section n", "S" or "E" there. Label sizes are in design
                            ' units, so the labels scale with the rest of the path.
                            For i = 0 To Graphic.StichLinePoints.Count - 1
                                If Graphic.StitchLineInfo(i).SectionID <> -1 Then
                                    If Graphic.StitchLineInfo(i).IsMiddle Then
                                        Graphic.SectionPath(Graphic.StitchLineInfo(i).SectionID).AddString("Section " &
                                                                                                   Graphic.StitchLineInfo(i).SectionID,
                                                                                                   myfamily, mystyle, mySize, New PointF(Graphic.StichLinePoints(i).X, Graphic.StichLinePoints(i).Y), StringFormat.GenericDefault)

                                    End If
                                    If Graphic.StitchLineInfo(i).IsStart Then
                                        Graphic.SectionPath(Graphic.StitchLineInfo(i).SectionID).AddString("S",
                                                                                                   myfamily, mystyle, mySize, New PointF(Graphic.StichLinePoints(i).X, Graphic.StichLinePoints(i).Y), StringFormat.GenericDefault)
                                    End If
                                    If Graphic.StitchLineInfo(i).IsEnd Then
                                        Graphic.SectionPath(Graphic.StitchLineInfo(i).SectionID).AddString("E",
                                                                                                   myfamily, mystyle, mySize, New PointF(Graphic.StichLinePoints(i).X, Graphic.StichLinePoints(i).Y), StringFormat.GenericDefault)
                                    End If
                                End If
                            Next
                        Else
                            ' The jump path runs from the previous object's last stitch, through
                            ' this object's anchors, to its first stitch. It is built on a copy,
                            ' so the stored JumpAnchorPoints are left untouched.
                            Dim JumpPoints As List(Of PointF) = CopyBySerialization(Graphic.JumpAnchorPoints)
                            If Graphic.AddStitchesToJumpLines Then
                                If JumpPoints.Count > 0 Then
                                    ' The call goes through the current document's canvas and
                                    ' works on the copy, using this object's stitch length.
                                    StartUp.MyNewCurrentDocument.MyCanvasControl.AddStichesToLongLines(JumpPoints, Graphic.StichLength)
                                End If
                            End If
                            Try
                                ' Searches back from index ID - 2, so an object with ID n is
                                ' expected at MyGraphicObjects(n - 1). Image and Cutwork objects,
                                ' and objects with no stitches, are skipped.
                                For k = Graphic.ID - 2 To 0 Step -1
                                    ' For an ID of 1 or less the loop never runs. An index out of
                                    ' range is caught by the empty handler and treated as no
                                    ' previous stitch found.
                                    Dim PreviousOject As GraphicOject = MyGraphicObjects(k)
                                    If (Not PreviousOject.ShowImage) And PreviousOject.TypeOfStichLine <> "Cutwork" And PreviousOject.StichLinePoints.Count > 0 Then
                                        JumpPoints.Insert(0, PreviousOject.StichLinePoints(PreviousOject.StichLinePoints.Count - 1))
                                        FoundPreviousStitch = True
                                        Exit For
                                    End If
                                Next
                            Catch ex As Exception
                            End Try
                            ' With no earlier stitching object, the jump starts from the design
                            ' origin.
                            If Not FoundPreviousStitch Then
                                JumpPoints.Insert(0, New PointF(0, 0))
                            End If
                            ' For example, with a previous end P, anchors A and B, and first
                            ' stitch S, the list becomes P, A, B, S, which gives three jump
                            ' segments.
                            JumpPoints.Add(Graphic.StichLinePoints(0))


                            For i = 0 To JumpPoints.Count - 2
                                Graphic.JumpPath.AddLine(JumpPoints(i), JumpPoints(i + 1))
                            Next
                            For i = 0 To Graphic.StichLinePoints.Count - 2
                                Graphic.StichPath.AddLine(Graphic.StichLinePoints(i), Graphic.StichLinePoints(i + 1))
                            Next
                            ' With stitch points shown, squares mark every jump point and every
                            ' stitch point, all in the same path as the stitch lines.
                            If StartUp.MyTopForm.StichPointsMenu.Checked Then
                                For i = 0 To JumpPoints.Count - 1
                                    Graphic.StichPath.AddRectangle(New RectangleF(JumpPoints(i).X - DefaultPointSize / 2,
                                                                             JumpPoints(i).Y - DefaultPointSize / 2, DefaultPointSize, DefaultPointSize))
                                Next
                                For i = 0 To Graphic.StichLinePoints.Count - 1
                                    Graphic.StichPath.AddRectangle(New RectangleF(Graphic.StichLinePoints(i).X - DefaultPointSize / 2,
                                                                         Graphic.StichLinePoints(i).Y - DefaultPointSize / 2, DefaultPointSize, DefaultPointSize))
                                Next

                            End If
                        End If
                        ' Each of these loops runs once: the start marker goes on the first stitch
                        ' point and the end marker on the last. Both are sized so they come out at
                        ' 14 and 18 pixels on screen.
                        For I As Integer = 0 To 0
                            Graphic.StichStartPath.AddRectangle(New RectangleF(Graphic.StichLinePoints(I).X - StartPointSize / 2,
                                                                           Graphic.StichLinePoints(I).Y - StartPointSize / 2, StartPointSize, StartPointSize))
                        Next
                        For I As Integer = Graphic.StichLinePoints.Count - 1 To Graphic.StichLinePoints.Count - 1
                            Graphic.StichEndPath.AddRectangle(New RectangleF(Graphic.StichLinePoints(I).X - EndPointSize / 2,
                                                                           Graphic.StichLinePoints(I).Y - EndPointSize / 2, EndPointSize, EndPointSize))
                        Next

                        ' Everything above was added in design units, so each path, including
                        ' every section path, gets the screen transform exactly once.
                        Graphic.StichPath.Transform(myMatrix)
                        Graphic.StichStartPath.Transform(myMatrix)
                        Graphic.StichEndPath.Transform(myMatrix)
                        Graphic.JumpPath.Transform(myMatrix)
                        For Each TheSectionPath In Graphic.SectionPath
                            TheSectionPath.Transform(myMatrix)
                        Next
                        StichLinePen = New Pen(Graphic.Color, 1)
                        If StartUp.MyTopForm.JumpStichesMenu.Checked Then
                            ' JumpPen's dash style is set again on every draw, so dashed jumps do
                            ' not depend on how the pen was created.
                            JumpPen.DashStyle = DashStyle.DashDotDot
                            If Not IsNothing(OffScreenGraphics) Then OffScreenGraphics.DrawPath(JumpPen, Graphic.JumpPath)
                        End If
                        ' While jump stitches are being edited, every object whose ID is at or
                        ' below the document's current editing graphic is drawn with the editing
                        ' pen.
                        If EditingJumpStitches And Graphic.ID <= StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentEditingGraphic Then
                            If Not IsNothing(OffScreenGraphics) Then OffScreenGraphics.DrawPath(EdittingJumpPen, Graphic.StichPath)
                        Else
                            If Not IsNothing(OffScreenGraphics) Then OffScreenGraphics.DrawPath(StichLinePen, Graphic.StichPath)
                        End If
                        If StartUp.MyTopForm.StitchStartStopMenu.Checked Then
                            StichLinePen = New Pen(Color.Green, 2)
                            If Not IsNothing(OffScreenGraphics) Then OffScreenGraphics.DrawPath(StichLinePen, Graphic.StichStartPath)
                            StichLinePen = New Pen(Color.Red, 2)
                            If Not IsNothing(OffScreenGraphics) Then OffScreenGraphics.DrawPath(StichLinePen, Graphic.StichEndPath)
                        End If
                        ' Only the selected fill has section paths; an object with no sections
                        ' would fail the indexing below and lose its handles and thumbnail.
                        If EditingSectionOrders And Graphic.Selected Then
                            Dim GrafPath As GraphicsPath



                            ' SectionState holds 0 for sections not yet reached, 1 for sections ordered
                            ' before the current selection (drawn cyan) and 2 for the current one
                            ' (drawn red). It is indexed by SectionID, so every SectionID must be
                            ' below SectionPath.Count.
                            Dim SectionState(Graphic.SectionPath.Count - 1) As Integer
                            ' For example, with an ordering of sections 3, 0, 2 and a current item
                            ' of 1, section 3 is marked 1 and section 0 is marked 2. Section 2
                            ' stays 0 and keeps its palette colour.
                            For i = 0 To Graphic.CurrentSectionSelectedItem - 1
                                SectionState(Graphic.SectionOrdering(i).SectionID) = 1
                            Next
                            SectionState(Graphic.SectionOrdering(Graphic.CurrentSectionSelectedItem).SectionID) = 2

                            For k = 0 To Graphic.SectionPath.Count - 1
                                GrafPath = Graphic.SectionPath(k)

                                ' The palette cycles through seven colours by path index and
                                ' restarts at 0 on each call. For example, path 9 uses index 9 mod
                                ' 7 = 2, which is black, unless SectionState overrides it.
                                Select Case SectionColorIndex
                                    Case 0
                                        StichLinePen = New Pen(Color.DarkBlue, 1)
                                    Case 1
                                        StichLinePen = New Pen(Color.DarkGreen, 1)
                                    Case 2
                                        StichLinePen = New Pen(Color.Black, 1)
                                    Case 3
                                        StichLinePen = New Pen(Color.Purple, 1)
                                    Case 4
                                        StichLinePen = New Pen(Color.DarkOrange, 1)
                                    Case 5
                                        StichLinePen = New Pen(Color.DarkSlateGray, 1)
                                    Case 6
                                        StichLinePen = New Pen(Color.DarkCyan, 1)
                                End Select
                                If SectionState(k) = 1 Then StichLinePen = New Pen(Color.Cyan, 1)
                                If SectionState(k) = 2 Then StichLinePen = New Pen(Color.Red, 1)
                                ' ShowSection is read from SectionOrdering at the same index k
                                ' that selects the path.
                                If Graphic.SectionOrdering(k).ShowSection Then
                                    If Not IsNothing(OffScreenGraphics) Then OffScreenGraphics.DrawPath(StichLinePen, GrafPath)
                                End If
                                SectionColorIndex += 1
                                If SectionColorIndex > 6 Then SectionColorIndex = 0
                            Next
                        End If

                    End If
                    ' This entry is logged even when the object has no stitch points, in which
                    ' case it measures from the last phase that set the start time.
                    TimesRedrawingGraphics &= "Show stitches" & GetTickCount - AdjustedStartTime & ":"
                End If
                ' The thumbnail uses the unzoomed stitch points in design units. Any failure here
                ' is ignored, and the caller's bitmap is then left unchanged.
                Try
                    Dim tempGraphicsPath As New GraphicsPath
                    Dim myMatrix2 As New Matrix
                    Dim tRect As RectangleF
                    Dim dSize As Single = 2
                    Select Case Graphic.TypeOfStichLine
                        Case "Cutwork"
                            ' Each child's cached stitch path is emptied after being drawn above,
                            ' and its points feed only the temporary thumbnail path.
                            For Each ChildObject As GraphicOject In Graphic.ChildGraphic
                                ChildObject.StichPath.Reset()
                                For k = 0 To ChildObject.StichLinePoints.Count - 1
                                    tempGraphicsPath.AddRectangle(New RectangleF(ChildObject.StichLinePoints(k).X - dSize / 2, ChildObject.StichLinePoints(k).Y - dSize / 2, dSize, dSize))
                                Next
                            Next
                        Case "FillPattern"
                            For k = 0 To Graphic.StichLinePoints.Count - 1
                                tempGraphicsPath.AddRectangle(New RectangleF(Graphic.StichLinePoints(k).X - dSize / 2, Graphic.StichLinePoints(k).Y - dSize / 2, dSize, dSize))
                            Next
                        Case Else
                            For k = 0 To Graphic.StichLinePoints.Count - 2
                                tempGraphicsPath.AddLine(Graphic.StichLinePoints(k), Graphic.StichLinePoints(k + 1))
                            Next
                    End Select

                    ' Cutwork passes this test even though its own points were cleared. If its
                    ' children have no points, the bounds are empty, the zero-sized Bitmap throws,
                    ' and the empty handler keeps the old thumbnail.
                    If (Graphic.StichLinePoints.Count > 0) Or (Graphic.TypeOfStichLine = "Cutwork") Then


                        If Not IsNothing(ThumbNailBitMap) Then
                            tRect = tempGraphicsPath.GetBounds
                            ' This uses the same 20 percent enlargement and 10 percent margin as
                            ' the font thumbnail above.
                            ThumbNailBitMap = New Bitmap(CInt(tRect.Width * 1.2), CInt(tRect.Height * 1.2))
                            Dim ImageBuffer2 As Graphics = Graphics.FromImage(ThumbNailBitMap)
                            ImageBuffer2.SmoothingMode = SmoothingMode.None
                            ImageBuffer2.Clear(Me.BackColor)
                            myMatrix2.Translate(-tRect.Left + 0.1 * tRect.Width, -tRect.Top + 0.1 * tRect.Height)
                            tempGraphicsPath.Transform(myMatrix2)

                            StichLinePen = New Pen(Graphic.Color, 1)
                            ImageBuffer2.DrawPath(StichLinePen, tempGraphicsPath)
                            ImageBuffer2.Dispose()
                        End If
                    End If
                Catch ex As Exception
                End Try
            End If

            ' Handle highlighting uses the handle paths rebuilt while PathNeedsUpdate was set, and
            ' it is skipped while section orders are being edited.
            If DrawControlPoints Then
                AdjustedStartTime = GetTickCount
                If Not EditingSectionOrders Then
                    If Not IsNothing(OffScreenGraphics) Then HighlightWhichHandleOver(Graphic, OffScreenGraphics)
                    If Graphic.TypeOfStichLine <> "Lettering" Then
                        For Each ChildObject In Graphic.ChildGraphic
                            If Not IsNothing(OffScreenGraphics) Then HighlightWhichHandleOver(ChildObject, OffScreenGraphics)
                        Next
                    End If
                End If
                TimesRedrawingGraphics &= "Drw Control Pts" & GetTickCount - AdjustedStartTime & ":"
            End If

            If Graphic.ShowImage Then
                AdjustedStartTime = GetTickCount
                ' The first path point is the image's top-left corner, and the second point's X is
                ' its right edge. For example, points at X 10 and 210 with a 400-pixel-wide image
                ' give a scale of 0.5; at zoom 2 the width is 800, so the image is drawn 400
                ' pixels wide.
                Graphic.ImageScale = (Graphic.PathPoints(1).X - Graphic.PathPoints(0).X) / Graphic.Image.Width
                Dim Wd As Integer = CurrentZoomValue * Graphic.Image.Width
                Dim Ht As Integer = CurrentZoomValue * Graphic.Image.Height
                ' Opacity is applied only on screen; the thumbnail below draws the raw image.
                If Not IsNothing(OffScreenGraphics) Then OffScreenGraphics.DrawImage(SetImageOpacity(Graphic.Image, Graphic.Opacity), CanvasStartX + Graphic.PathPoints(0).X * CurrentZoomValue,
                                         CanvasStartY + Graphic.PathPoints(0).Y * CurrentZoomValue, Wd * Graphic.ImageScale, Ht * Graphic.ImageScale)
                If Not IsNothing(ThumbNailBitMap) Then
                    ' An image thumbnail is the size of the whole control and includes the canvas
                    ' offset, so it mirrors the on-screen placement instead of cropping to the
                    ' image.
                    ThumbNailBitMap = New Bitmap(Me.Width, Me.Height)
                    Dim ImageBuffer2 As Graphics = Graphics.FromImage(ThumbNailBitMap)
                    ImageBuffer2.SmoothingMode = SmoothingMode.None
                    ImageBuffer2.Clear(Me.BackColor)
                    ImageBuffer2.DrawImage(Graphic.Image, CanvasStartX + Graphic.PathPoints(0).X * CurrentZoomValue,
                                         CanvasStartY + Graphic.PathPoints(0).Y * CurrentZoomValue, Wd * Graphic.ImageScale, Ht * Graphic.ImageScale)
                    ImageBuffer2.Dispose()
                End If
                TimesRedrawingGraphics &= "Drw Image" & GetTickCount - AdjustedStartTime & ":"
            Else
                ' The object's colour is used, dashed for construction lines and solid otherwise.
                ' Image objects keep whatever pen was set before.
                MyPathPen = New Pen(Graphic.Color, 1)
                If Graphic.ConstructionLine Then
                    MyPathPen.DashStyle = DashStyle.Dash
                Else
                    MyPathPen.DashStyle = DashStyle.Solid
                End If
            End If
            ' A construction line is shown only as its outline, highlighted when selected, and the
            ' method then returns without drawing the path-point layer.
            If Graphic.ConstructionLine Then
                If StartUp.MyTopForm.ConstructionLinesMenu.Checked Then
                    If Graphic.Selected Then
                        If Not IsNothing(OffScreenGraphics) Then OffScreenGraphics.DrawPath(IsOverGraphicPen, Graphic.MainPath)
                    Else
                        If Not IsNothing(OffScreenGraphics) Then OffScreenGraphics.DrawPath(MyPathPen, Graphic.MainPath)
                    End If
                End If
                Exit Sub
            End If
            AdjustedStartTime = GetTickCount

            ' Selected objects and their children are outlined with IsOverGraphicPen. Unselected
            ' non-image objects use the object's pen, and unselected images get no outline.
            If StartUp.MyTopForm.PathPointsMenu.Checked Then
                If Not EditingSectionOrders Then
                    If Graphic.Selected Then
                        If Not IsNothing(OffScreenGraphics) Then OffScreenGraphics.DrawPath(IsOverGraphicPen, Graphic.MainPath)
                        ' While Control is held, snap guides are drawn from the found snap points
                        ' to the mouse, with no matrix applied. Starting a new figure for each
                        ' guide keeps the two guides from being joined into one line.
                        If IsControlKeyPressed Then
                            Dim TempGrapicsPath As New GraphicsPath
                            If FoundX Then
                                TempGrapicsPath.StartFigure()
                                TempGrapicsPath.AddLine(SnapToPointX, CurrentMousePoint)
                            End If
                            If FoundY Then
                                TempGrapicsPath.StartFigure()
                                TempGrapicsPath.AddLine(CurrentMousePoint, SnapToPointY)
                            End If
                            If FoundX Or FoundY Then
                                If Not IsNothing(OffScreenGraphics) Then OffScreenGraphics.DrawPath(MyPathPen, TempGrapicsPath)
                            End If
                        End If
                        For Each ChildObject In Graphic.ChildGraphic
                            ' A child whose MainPath is Nothing is skipped, which covers children
                            ' whose paths were never built here.
                            If (Not IsNothing(OffScreenGraphics)) And (Not IsNothing(ChildObject.MainPath)) Then
                                OffScreenGraphics.DrawPath(IsOverGraphicPen, ChildObject.MainPath)
                            End If
                        Next
                    Else
                        If Not Graphic.ShowImage Then
                            If Not IsNothing(OffScreenGraphics) Then OffScreenGraphics.DrawPath(MyPathPen, Graphic.MainPath)
                            If IsControlKeyPressed Then
                                Dim TempGrapicsPath As New GraphicsPath
                                If FoundX Then
                                    TempGrapicsPath.StartFigure()
                                    TempGrapicsPath.AddLine(SnapToPointX, CurrentMousePoint)
                                End If
                                If FoundY Then
                                    TempGrapicsPath.StartFigure()
                                    TempGrapicsPath.AddLine(CurrentMousePoint, SnapToPointY)
                                End If
                                If FoundX Or FoundY Then
                                    If Not IsNothing(OffScreenGraphics) Then OffScreenGraphics.DrawPath(MyPathPen, TempGrapicsPath)
                                End If
                            End If
                            For Each ChildObject In Graphic.ChildGraphic
                                If (Not IsNothing(OffScreenGraphics)) And (Not IsNothing(ChildObject.MainPath)) Then
                                    OffScreenGraphics.DrawPath(MyPathPen, ChildObject.MainPath)
                                End If
                            Next
                        End If
                    End If
                End If
            End If
            ' Timing of the outline layer; nothing is logged for construction lines, which return
            ' earlier.
            TimesRedrawingGraphics &= "Drw Path" & GetTickCount - AdjustedStartTime & ":"
        Catch ex As Exception
        End Try

    End Sub

End Class
