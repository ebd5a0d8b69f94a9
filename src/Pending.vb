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

    ' Issue 7: curve and object tools
    Public Sub GetMaxRectangle(ByRef MyMaxRec As RectangleF)
        Throw New NotImplementedException("Issue 7: GetMaxRectangle")
    End Sub

    Public Sub GetCopyPasteGraphicMaxRectangle(ByRef MyMaxRec As RectangleF)
        Throw New NotImplementedException("Issue 7: GetCopyPasteGraphicMaxRectangle")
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

    ' Issue 7: curve and object tools
    Public Sub FreeRotate()
        Throw New NotImplementedException("Issue 7: FreeRotate")
    End Sub

    Public Sub ScaleUsingTwoPoints()
        Throw New NotImplementedException("Issue 7: ScaleUsingTwoPoints")
    End Sub

End Class

