' Draws a dashed preview of a jump onto an off-screen Graphics. The path starts at the origin or
' the previous graphic's last stitch point, runs through this graphic's path points and the mouse,
' and ends at the target graphic's first stitch point.
Partial Public Class CanvasControl
    Inherits UserControl



    Public Sub DrawJumpAnchorPreview(Graphic As GraphicOject, OffScreenGraphics As Graphics, FromGraphicId As Integer, ToGraphicID As Integer)

        ' No preview is drawn during movie playback.
        If PlayingMovieNow Then Exit Sub

        ' Any exception, such as a bad graphic index, is swallowed, so that frame just gets no
        ' preview.
        Try

            Dim offscreenmatrix As New Drawing2D.Matrix
            offscreenmatrix.Translate(CanvasStartX, CanvasStartY)
            ' Translate then Scale both prepend, so points are zoomed first and then offset:
            ' (10,5) at zoom 2 with start (100,50) becomes (120,60).
            offscreenmatrix.Scale(CurrentZoomValue, CurrentZoomValue)

            Dim changegraphicpath As New Drawing2D.GraphicsPath
            If Graphic.PathPoints.Count > 0 Then
                If FromGraphicId = -1 Then
                    changegraphicpath.AddLine(New PointF(0, 0), Graphic.PathPoints(0))
                Else
                    changegraphicpath.AddLine(MyGraphicObjects(FromGraphicId).StichLinePoints(MyGraphicObjects(FromGraphicId).StichLinePoints.Count - 1), Graphic.PathPoints(0))
                End If

                For t As Integer = 0 To Graphic.PathPoints.Count - 2
                    changegraphicpath.AddLine(Graphic.PathPoints(t), Graphic.PathPoints(t + 1))
                Next

                changegraphicpath.AddLine(Graphic.PathPoints(Graphic.PathPoints.Count - 1), CurrentTransformedMousePoint)
                ' The final leg goes from the mouse to where the target graphic begins stitching.
                changegraphicpath.AddLine(CurrentTransformedMousePoint, MyGraphicObjects(ToGraphicID).StichLinePoints(0))
            Else
                If FromGraphicId = -1 Then
                    changegraphicpath.AddLine(New PointF(0, 0), CurrentTransformedMousePoint)
                Else
                    changegraphicpath.AddLine(MyGraphicObjects(FromGraphicId).StichLinePoints(MyGraphicObjects(FromGraphicId).StichLinePoints.Count - 1), CurrentTransformedMousePoint)
                End If

                changegraphicpath.AddLine(CurrentTransformedMousePoint, MyGraphicObjects(ToGraphicID).StichLinePoints(0))
            End If

            changegraphicpath.Transform(offscreenmatrix)

            ' These settings stay on the shared CreationPen after this call.
            CreationPen.DashStyle = Drawing2D.DashStyle.Dash
            CreationPen.EndCap = Drawing2D.LineCap.DiamondAnchor

            OffScreenGraphics.DrawPath(CreationPen, changegraphicpath)
            changegraphicpath.Dispose()
            offscreenmatrix.Dispose()
        Catch ex As Exception

        End Try

    End Sub


End Class
