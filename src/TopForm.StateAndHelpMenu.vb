Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.ComponentModel
Imports System.Xml.Serialization

Partial Public Class TopForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Keeps form-wide state that the editing handlers share, and runs the Help and About menus.
    ''' The two lists hold copied graphics and copied stitch points, and each dialog's Top/Left pair
    ''' starts at 100, 100. Every Help item passes one fixed address to OpenWebPage, which hands it
    ''' to Process.Start and turns any failure into a message box rather than an exception. About
    ''' builds a single message from the application info and the welcome screen label.
    ''' </summary>
    Public MyCutCopyPasteGraphic As New List(Of GraphicOject)
    ''' <summary>
    ''' CopyStichesFromStichObjectMenu_Click replaces this list with a copy of the first selected
    ''' object's stitch points rather than appending to them; with nothing selected, the list keeps
    ''' its old contents.
    ''' </summary>
    Public CopiedStitches As New List(Of PointF)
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

    ''' <summary>
    ''' InitializeComponent creates the designer's menus and controls, so it must run before any
    ''' handler in this class reads or checks them.
    ''' </summary>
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

    ' The Help menu opens the same pages as the welcome screen's buttons.
    Private Sub ContentsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ContentsToolStripMenuItem.Click
        OpenWebPage("https://www.youtube.com/channel/EXAMPLE_CHANNEL_ID")
    End Sub

    Private Sub QuadaFenWebsiteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles QuadaFenWebsiteToolStripMenuItem.Click
        OpenWebPage("https://www.stitchvendor.example")
    End Sub

    Private Sub QuadaFenFacebookPageToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles QuadaFenFacebookPageToolStripMenuItem.Click
        OpenWebPage("https://www.facebook.com/examplevendorpage")
    End Sub

    Private Sub QuadaFenTwitterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles QuadaFenTwitterToolStripMenuItem.Click
        OpenWebPage("https://twitter.com/examplevendorpage")
    End Sub

    Private Sub QuadaFenStoreToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles QuadaFenStoreToolStripMenuItem.Click
        OpenWebPage("https://www.stitchvendor.example/shop")
    End Sub

    ''' <summary>
    ''' The address is passed to Process.Start as the file name, so the system opens it with its
    ''' default handler. The catch means a failed start never reaches the Help menu handler that
    ''' called this.
    ''' </summary>
    Sub OpenWebPage(Address As String)
        Try
            Process.Start(Address)
        Catch ex As Exception
            MsgBox("No web browser could be started to open " & Address & ".")
        End Try
    End Sub

    Private Sub AboutToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AboutToolStripMenuItem.Click
        Try
            ' The licence text is the one the welcome screen shows for the current LicenseMode.
            MsgBox(My.Application.Info.ProductName & " " & My.Application.Info.Version.ToString() & vbCrLf & vbCrLf &
                   MyWelcomeScreen.WelcomeMessageLabel.Text, MsgBoxStyle.Information, "About " & My.Application.Info.ProductName)
        Catch ex As Exception
        End Try
    End Sub

End Class
