Partial Public Class CanvasControl
    Inherits System.Windows.Forms.UserControl

    ' The stitch simulator ("movie"): each tick sews a few more stitches, in stitch order.
    Public WithEvents MovieTimer As New System.Windows.Forms.Timer With {.Interval = 20}
    Public MovieStitch As Integer

    ''' <summary>
    ''' Starts the movie from the first stitch. The redraw before it brings every stitch list up to
    ''' date and leaves the thumbnail grid whole.
    ''' </summary>
    Public Sub StartMovie()
        RedrawJustObjects()
        MovieStitch = 0
        PlayingMovieNow = True
        MyTopForm.StitchSimulatorButton.Checked = True
        MovieTimer.Start()
    End Sub

    ''' <summary>
    ''' Stops a playing movie and shows the whole design again. Does nothing when none plays.
    ''' </summary>
    Public Sub StopMovie()
        If Not PlayingMovieNow Then Exit Sub
        MovieTimer.Stop()
        PlayingMovieNow = False
        MyTopForm.StitchSimulatorButton.Checked = False
        RedrawJustObjects()
    End Sub

    ' Closing the document disposes its canvas.
    Private Sub MovieCanvas_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        StopMovie()
    End Sub

    ''' <summary>
    ''' A steady pace: the same number of stitches each tick, at least one, so that a whole run takes
    ''' at most 500 ticks. After the last stitch the whole design is shown.
    ''' </summary>
    Private Sub MovieTimer_Tick(sender As Object, e As EventArgs) Handles MovieTimer.Tick
        Dim Total As Integer = 0
        For Each MyGraphicObject As GraphicOject In MyGraphicObjects
            For Each Part As GraphicOject In MovieStitchParts(MyGraphicObject)
                Total += Part.StichLinePoints.Count
            Next
        Next
        MovieStitch += Math.Max(1, Total \ 500)
        If MovieStitch >= Total Then
            StopMovie()
        Else
            MovieState = MovieStitch & "/" & Total
            RedrawJustObjects()
        End If
    End Sub

    ''' <summary>
    ''' The objects whose stitch lists are sewn for Graphic, in order: the children of cutwork and of
    ''' a font letter, else the object itself; none for hidden objects and construction lines.
    ''' </summary>
    Private Function MovieStitchParts(Graphic As GraphicOject) As List(Of GraphicOject)
        If Graphic.Hide Or Graphic.ConstructionLine Then Return New List(Of GraphicOject)
        If Graphic.TypeOfStichLine = "Cutwork" Or Graphic.TypeOfStichLine = "EmbroideryFont" Then Return Graphic.ChildGraphic
        Return New List(Of GraphicOject) From {Graphic}
    End Function

    ''' <summary>
    ''' Draws Graphic with only the first StitchesLeft of its stitches and takes its stitches off
    ''' StitchesLeft. The stitch lists are cut for this drawing only and put back after it; the
    ''' caller has already rebuilt them.
    ''' </summary>
    Private Sub DrawMovieFrame(Graphic As GraphicOject, g As Graphics, DrawControlPoints As Boolean, ByRef StitchesLeft As Integer)
        Dim Parts As List(Of GraphicOject) = MovieStitchParts(Graphic)
        Dim Whole As New List(Of List(Of PointF))
        Try
            For Each Part As GraphicOject In Parts
                Whole.Add(Part.StichLinePoints)
                Part.StichLinePoints = Part.StichLinePoints.GetRange(0, Math.Min(Math.Max(StitchesLeft, 0), Part.StichLinePoints.Count))
                StitchesLeft -= Whole.Last.Count
            Next
            RedrawPathAlreadyCreated(Graphic, g, DrawControlPoints, Nothing)
        Finally
            For i = 0 To Whole.Count - 1
                Parts(i).StichLinePoints = Whole(i)
            Next
        End Try
    End Sub

End Class
