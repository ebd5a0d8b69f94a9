' Placeholders for members whose issues are still open. Each throws NotImplementedException
' naming the issue that owns it, and goes when that issue lands.
Imports System.Drawing.Drawing2D

Partial Public Class CanvasControl

    ' Issue 7: curve and object tools
    Public Sub GetMaxRectangle(ByRef MyMaxRec As RectangleF)
        Throw New NotImplementedException("Issue 7: GetMaxRectangle")
    End Sub

    Public Sub GetCopyPasteGraphicMaxRectangle(ByRef MyMaxRec As RectangleF)
        Throw New NotImplementedException("Issue 7: GetCopyPasteGraphicMaxRectangle")
    End Sub

    ' Issue 8: stitch generation
    Public Sub OffsetGraphic(Graphic As GraphicOject)
        Throw New NotImplementedException("Issue 8: OffsetGraphic")
    End Sub

    Public Sub GetBoundingBox(Graphic As GraphicOject, ByRef Extent() As PointF)
        Throw New NotImplementedException("Issue 8: GetBoundingBox")
    End Sub

    Public Sub GetBoundingBox(Graphic As GraphicOject, ByRef Extent() As PointF, Angle As Single)
        Throw New NotImplementedException("Issue 8: GetBoundingBox")
    End Sub

    Public Sub OrderPointColSectionList(Index As Integer, Groups As List(Of PointColumnGroup), Graphic As GraphicOject)
        Throw New NotImplementedException("Issue 8: OrderPointColSectionList")
    End Sub

    Public Sub GroupColSectionList(Groups As List(Of PointColumnGroup), Graphic As GraphicOject)
        Throw New NotImplementedException("Issue 8: GroupColSectionList")
    End Sub

    Public Sub GroupColSectionList(Groups As List(Of PointColumnGroup), Keep As Integer, Merge As Integer)
        Throw New NotImplementedException("Issue 8: GroupColSectionList")
    End Sub

    Public Sub ScaleOnlyThisGraphic(Graphic As GraphicOject, Scale As Single)
        Throw New NotImplementedException("Issue 8: ScaleOnlyThisGraphic")
    End Sub

    Public Sub ReverseInsideOutsideOrder(Index As Integer)
        Throw New NotImplementedException("Issue 8: ReverseInsideOutsideOrder")
    End Sub

End Class

Partial Public Class TopForm

    ' Issue 7: curve and object tools
    Public Sub FreeRotate()
        Throw New NotImplementedException("Issue 7: FreeRotate")
    End Sub

    Public Sub ScaleUsingTwoPoints()
        Throw New NotImplementedException("Issue 7: ScaleUsingTwoPoints")
    End Sub

End Class

