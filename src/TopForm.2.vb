Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.ComponentModel
Imports System.Xml.Serialization

Partial Public Class TopForm
    Inherits System.Windows.Forms.Form

    Public MyCutCopyPasteGraphic As New List(Of GraphicOject)
    Public MyCurrentStichObject As New List(Of PointF)
    Public PasteOffset As Integer = 0
    Public SortingDialogTop As Integer = 100
    Public SortingDialogLeft As Integer = 100
    Public JumpStitchDialogTop As Integer = 100
    Public JumpStitchDialogLeft As Integer = 100
    Public CircularPatternDialogTop As Integer = 100
    Public CircularPatternDialogLeft As Integer = 100
    Public EditPatternPointsDialogTop As Integer = 100
    Public EditPatternPointsDialogLeft As Integer = 100
    Public MoveByDimensionDialogTop As Integer = 100
    Public MoveByDimensionDialogLeft As Integer = 100
    Public PatternDialogTop As Integer = 100
    Public PatternDialogLeft As Integer = 100

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are managed objects, so they are only disposed on an explicit Dispose
            ' call, not when finalizing.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs in Finally so the base form still releases its window and controls even if
            ' disposing the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
