' Placeholders for members whose issues are still open. Each throws NotImplementedException
' naming the issue that owns it, and goes when that issue lands.
Imports System.Drawing.Drawing2D

Partial Public Class CanvasControl

    ' Issue 6: point and path tools
    Public Sub ReversePointOrder(Index As Integer)
        Throw New NotImplementedException("Issue 6: ReversePointOrder")
    End Sub

    Public Sub JoinTheseTwoCurves(First As Integer, Second As Integer)
        Throw New NotImplementedException("Issue 6: JoinTheseTwoCurves")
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

    ' Issue 6: point and path tools
    Public Sub AddLineAfter()
        Throw New NotImplementedException("Issue 6: AddLineAfter")
    End Sub

    Public Sub AddCurveAfter()
        Throw New NotImplementedException("Issue 6: AddCurveAfter")
    End Sub

End Class

