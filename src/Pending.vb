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

