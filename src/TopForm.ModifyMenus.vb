' Menu handlers of the main form that switch the current document's canvas into an editing mode,
' flip display options, import PES and SVG designs, export DST, copy and paste stitches, and build
' and maintain the letters of a lettering font. A mode handler writes a mode string into
' CurrentMode, resets the canvas's multi-step counter and group GUID, checks its own menu item and
' shows the first instruction; the canvas then works the clicks that follow. CopiedStitches
' carries stitches from Copy Stitches to the paste and pattern-save handlers, and
' LetterIDBeingModified ties a letter-edit document back to its font document. Changes to the
' object list are followed by UpdateUndoBuffer.
Imports System.IO
Imports System.Security.Cryptography
Imports PesfileModule
Imports Brushes = System.Drawing.Brushes
Imports Point = System.Drawing.Point
Imports System.Xml.Serialization
Imports System.Drawing.Drawing2D
Imports System.Math
Imports Microsoft.VisualBasic.ApplicationServices
Imports System.Runtime.InteropServices


Partial Public Class TopForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enters the InsertCurveBefore mode. MultiStepIndex goes back to 0 and MultiStepGroupGUID to
    ''' Guid.Empty, so the new mode starts at its first step with no group carried over from a tool
    ''' used before.
    ''' </summary>
    Public Sub AddCurveBefore()
        ' Any exception in these steps is caught and dropped, leaving whichever fields were
        ' already set before it.
        Try
            ' DeselectToolBoxes runs before this item is checked, so the check below is set after
            ' whatever that call clears.
            DeselectToolBoxes()
            AddCurveBeforeMenu.Checked = True
            IsOverHighlightedActive = True
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "InsertCurveBefore"
            StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.InsertCurveBeforeStep1
            ' Repainting comes after every field is set, so the redraw already sees the new mode.
            StartUp.MyNewCurrentDocument.MyCanvasControl.PaintMe()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub AddCurveAfter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddCurveAfterMenu.Click
        AddCurveAfter()
    End Sub

    Public Sub AddCurveAfter()
        ' Passes the menu item, the mode string and the step-one text to StartObjectTool, rather
        ' than writing out inline the setup lines that AddCurveBefore has.
        StartObjectTool(AddCurveAfterMenu, "InsertCurveAfter", My.Resources.InsertCurveAfterStep1)
    End Sub

    Private Sub DeleteLineBefore_Click(ByVal sender As System.Object, _
                                       ByVal e As System.EventArgs) Handles DeleteLineOrCurveBeforeMenu.Click
        DeleteLine()
    End Sub

    Public Sub DeleteLine()
        Try
            DeselectToolBoxes()
            DeleteLineOrCurveBeforeMenu.Checked = True
            ' The canvas is given the mode string RemoveLine, which differs from the menu item's
            ' name; the canvas goes by the string.
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "RemoveLine"
            IsOverHighlightedActive = True         ' This will caues OK Point to go to a crosshair.
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
            StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.RemoveLineStep1
            StartUp.MyNewCurrentDocument.MyCanvasControl.PaintMe()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub MoveGraphicButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveGraphicMenu.Click
        MoveGraphic()
    End Sub

    Public Sub MoveGraphic()
        Try
            DeselectToolBoxes()
            MoveGraphicMenu.Checked = True
            IsOverHighlightedActive = True     ' This will caues OK Point to go to a crosshair.
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "Moving"
            ' MoveActivated goes back to False so a fresh move starts inactive, whatever an
            ' earlier move left in it.
            StartUp.MyNewCurrentDocument.MyCanvasControl.MoveActivated = False
            StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.MoveStep1
            StartUp.MyNewCurrentDocument.MyCanvasControl.PaintMe()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ImportPESfileMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportPESfileMenuItem.Click
        ' Importing a PES file turns each colour block into one stitch object added at the end of
        ' the current document's list.
        Dim ofd As New OpenFileDialog
        ofd.Filter = "pes files (*.pes)|*.pes"
        If ofd.ShowDialog = Windows.Forms.DialogResult.OK Then
            Try
                Dim loadedPesFile As New PesFile(ofd.FileName)
                ' With no MDI child open, a new document is created first for the objects to go
                ' into.
                If MdiChildren.Length = 0 Then CreateNewDocument()
                ' One as-drawn stitch object per colour block, built as PasteStitches builds one.
                For I = 0 To loadedPesFile.ColorBlocks.Count - 1
                    ' Empty colour blocks are skipped, so a file with three blocks whose middle
                    ' one is empty gives two objects, coloured from ColorIndices 0 and 2.
                    If loadedPesFile.ColorBlocks(I).Count = 0 Then Continue For
                    Dim MyAddedGraphic As New GraphicOject
                    MyAddedGraphic.InitializeComponents()
                    MyAddedGraphic.SetToDefaults()
                    MyAddedGraphic.PathPoints = loadedPesFile.ColorBlocks(I)
                    ' One PointType and one NodeSnaps entry per path point keep those lists the
                    ' same length as PathPoints; a block of 50 stitches gives 50 of each.
                    For Each StitchPoint In MyAddedGraphic.PathPoints
                        MyAddedGraphic.PointTypes.Add("EndPoint")
                        MyAddedGraphic.NodeSnaps.Add(New NodeSnapsClass)
                    Next
                    MyAddedGraphic.TypeOfStichLine = "AsDrawnSingle"
                    ' ColorIndices is read at the same index as ColorBlocks, so the two lists are
                    ' used in step; the display Color is then looked up from that number.
                    MyAddedGraphic.ColorNumber = loadedPesFile.ColorIndices(I)
                    MyAddedGraphic.Color = Misc.getColorFromIndex(MyAddedGraphic.ColorNumber)
                    MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Add(MyAddedGraphic)
                Next
                ' The undo buffer is updated once, after every block has been added, and then the
                ' canvas is repainted.
                MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
                MyNewCurrentDocument.MyCanvasControl.PaintMe()
            Catch ex As Exception
                ' A failure at any step, from reading the file to adding objects, ends in this
                ' message.
                MessageBox.Show("Exception:" & ex.ToString, "Load error:")
            End Try
        End If
    End Sub

    Private Sub ImportSVGFileToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImportSVGFileToolStripMenuItem.Click
        Dim ofd As New OpenFileDialog
        ofd.Filter = "svg files (*.svg)|*.svg"
        If ofd.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' The document is created before ObjectCount is taken, so the count is of the same
            ' list the import appends to.
            If MdiChildren.Length = 0 Then CreateNewDocument()
            ' ObjectCount marks where the imported objects begin; with 5 objects already present,
            ' everything from index 5 on belongs to this import.
            Dim ObjectCount As Integer = MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Count
            Try
                MyNewCurrentDocument.MyCanvasControl.ImportSVGFile(ofd.FileName)
            Catch ex As Exception
                ' The paths read before the fault are taken out again.
                MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.RemoveRange(ObjectCount, MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Count - ObjectCount)
                ' The current object is cleared, since it may be one of the paths just removed.
                MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject = Nothing
                ' The undo buffer, selection state and display are brought in line with the
                ' trimmed list before the error is shown.
                MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
                SelectingItems()
                MyNewCurrentDocument.MyCanvasControl.PaintMe()
                MessageBox.Show("Exception:" & ex.ToString, "Load error:")
            End Try
        End If
    End Sub

    Private Sub InstallStitchPatternsLetteringFillPatternsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InstallStitchPatternsLetteringFillPatternsToolStripMenuItem.Click
        Try
            Dim fbd As New FolderBrowserDialog
            If fbd.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' Only the chosen folder path is passed on; the copying itself happens in StartUp,
                ' and its failures reach the message below.
                StartUp.CopyFillLetteringStitchPatternsToCommonApplicationDataFolderLocation(fbd.SelectedPath)
            End If
        Catch ex As Exception
            MessageBox.Show("Exception:" & ex.ToString, "Install error:")
        End Try
    End Sub

    Private Sub ExportDSTFileMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportDSTFileMenuItem.Click
        Try
            ' Each listed license mode only shows its message and exports nothing; any other value
            ' goes on to the save dialog.
            Select Case LicenseMode
                Case 5
                    MsgBox("Your email address or key is not entered correctly. Restart QuadaFen and enter the correct information to enable DST output.")
                Case 0
                    MsgBox("Your trial of QuadaFen is not licensed yet.  Enter the license key to enable DST output.")
                Case 2
                    MsgBox("Your trial of QuadaFen is expired.  You must install the purchased version of QuadaFen to enable DST output.")
                Case 3
                    MsgBox("Your copy of QuadaFen is not licensed yet.  Enter the license key to enable DST output.")
                Case 6
                    MsgBox("Your QuadaFen has been upgraded using an upgrade that is past your eligible free upgrade date " & LicensedDate & ".  Uninstall this upgrade and install an upgrade with a date that is earlier than " & LicensedDate & " to enable DST output.")
                Case Else
                    Dim svfd As New SaveFileDialog
                    svfd.Filter = "Tajamia files (*.dst)|*.dst"
                    svfd.InitialDirectory = StartUp.AppSettings.Defaults.CurrentDirectory
                    If svfd.ShowDialog = Windows.Forms.DialogResult.OK Then
                        ' GetDirectoryInfo on the chosen file name gives an entry whose Parent is
                        ' the folder holding the file, so picking rose.dst inside a Designs folder
                        ' stores that Designs folder as the next dialog's starting directory.
                        Dim di As IO.DirectoryInfo = My.Computer.FileSystem.GetDirectoryInfo(svfd.FileName)
                        StartUp.AppSettings.Defaults.CurrentDirectory = di.Parent.FullName
                        ' The whole object list of the current document is handed to
                        ' ExportDSTFile, not just the selected objects.
                        ExportDSTFile(StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects, svfd.FileName)
                    End If
            End Select
        Catch ex As Exception
        End Try
    End Sub

#Region "Points Menu"

    Private Sub StichLinesMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StichLinesMenu.Click
        Try
            ' Flipping Checked is the only state change made; the menu check itself holds the
            ' on/off value, and the canvas is repainted right after.
            If StichLinesMenu.Checked Then
                StichLinesMenu.Checked = False
            Else
                StichLinesMenu.Checked = True
            End If
            StartUp.MyNewCurrentDocument.MyCanvasControl.PaintMe()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub PathPointsButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PathPointsMenu.Click
        Try
            ' Same check flip and repaint as for StichLinesMenu.
            If PathPointsMenu.Checked Then
                PathPointsMenu.Checked = False
            Else
                PathPointsMenu.Checked = True
            End If
            StartUp.MyNewCurrentDocument.MyCanvasControl.PaintMe()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ShowAllHandlesButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowAllHandlesMenu.Click
        Try
            ' Same check flip and repaint as for StichLinesMenu.
            If ShowAllHandlesMenu.Checked Then
                ShowAllHandlesMenu.Checked = False
            Else
                ShowAllHandlesMenu.Checked = True
            End If
            StartUp.MyNewCurrentDocument.MyCanvasControl.PaintMe()
        Catch ex As Exception
        End Try
    End Sub

#End Region
#Region "Move menu"

    Private Sub MirrorCurveInXButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MirrorCurveInXMenu.Click
        ' The mirror, align, join and split tools use the same setup sequence as AddCurveBefore,
        ' differing only in menu item, mode string and instruction text.
        Try
            DeselectToolBoxes()
            MirrorCurveInXMenu.Checked = True
            IsOverHighlightedActive = True              ' This will caues OK Point to go to a crosshair.
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "MirrorCurveInX"
            StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.MirrorCurveInXStep1
            StartUp.MyNewCurrentDocument.MyCanvasControl.PaintMe()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub MirrorCurveInYButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MirrorCurveInYMenu.Click
        Try
            DeselectToolBoxes()
            MirrorCurveInYMenu.Checked = True
            IsOverHighlightedActive = True              ' This will caues OK Point to go to a crosshair.
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "MirrorCurveInY"
            StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.MirrorCurveInYStep1
            StartUp.MyNewCurrentDocument.MyCanvasControl.PaintMe()
        Catch ex As Exception
        End Try
    End Sub

#End Region
#Region "Modify Menu"

    Private Sub ModifyPointsButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModifyPointsMenu.Click
        ModifyPoints()
    End Sub

    Public Sub ModifyPoints()
        Try
            DeselectToolBoxes()
            ModifyPointsMenu.Checked = True
            IsOverHighlightedActive = True              ' This will caues OK Point to go to a crosshair.
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "ModifyPoints"
            StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.ModifyStep1
            StartUp.MyNewCurrentDocument.MyCanvasControl.PaintMe()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub AlignPointXButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AlignPointXMenu.Click
        AlignPointX()
    End Sub

    Public Sub AlignPointX()
        Try
            DeselectToolBoxes()
            AlignPointXMenu.Checked = True
            IsOverHighlightedActive = True              ' This will caues OK Point to go to a crosshair.
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "AlignPointInX"
            StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.AlignPointInXStep1
            StartUp.MyNewCurrentDocument.MyCanvasControl.PaintMe()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub AlignPointYButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AlignPointYMenu.Click
        AlignPointY()
    End Sub

    Public Sub AlignPointY()
        Try
            DeselectToolBoxes()
            AlignPointYMenu.Checked = True
            IsOverHighlightedActive = True              ' This will caues OK Point to go to a crosshair.
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "AlignPointInY"
            StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.AlignPointInYStep1
            StartUp.MyNewCurrentDocument.MyCanvasControl.PaintMe()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub UndoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UndoMenu.Click
        Try
            ' Undo and Redo act on the canvas of MyNewCurrentDocument, the same document the other
            ' handlers change.
            StartUp.MyNewCurrentDocument.MyCanvasControl.UndoOperation()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ReversePointOrderButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReversePointOrderMenu.Click
        ReversePointOrder()
    End Sub

    Public Sub ReversePointOrder()
        Try
            DeselectToolBoxes()
            ReversePointOrderMenu.Checked = True
            IsOverHighlightedActive = True              ' This will caues OK Point to go to a crosshair.
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "ReversePointOrder"
            ' The status text here comes from a resource without a Step1 suffix, as for
            ' SplitCurves and the rotations.
            StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.ReversePointOrder
        Catch ex As Exception
        End Try
    End Sub

    Private Sub RedoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RedoMenu.Click
        Try
            StartUp.MyNewCurrentDocument.MyCanvasControl.RedoOperation()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub JoinCurvesButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles JoinCurvesMenu.Click
        JoinCurves()
    End Sub

    Public Sub JoinCurves()
        Try
            DeselectToolBoxes()
            JoinCurvesMenu.Checked = True
            IsOverHighlightedActive = True              ' This will caues OK Point to go to a crosshair.
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "JoinCurves"
            StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.JoinCurvesStep1
            StartUp.MyNewCurrentDocument.MyCanvasControl.PaintMe()

        Catch ex As Exception
        End Try
    End Sub

    Private Sub AlignCurvesXButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AlignCurvesXMenu.Click
        AlignCurvesX()
    End Sub

    Public Sub AlignCurvesX()
        Try
            DeselectToolBoxes()
            AlignCurvesXMenu.Checked = True
            IsOverHighlightedActive = True     ' This will caues OK Point to go to a crosshair.
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "AlignCurveInX"
            StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.AlignCurveInXStep1
            StartUp.MyNewCurrentDocument.MyCanvasControl.PaintMe()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub AlignCurvesYButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AlignCurvesYMenu.Click
        AlignCurvesY()
    End Sub

    Public Sub AlignCurvesY()
        Try
            DeselectToolBoxes()
            AlignCurvesYMenu.Checked = True
            IsOverHighlightedActive = True     ' This will caues OK Point to go to a crosshair.
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "AlignCurveInY"
            StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.AlignCurveInYStep1
            StartUp.MyNewCurrentDocument.MyCanvasControl.PaintMe()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Rotate90Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Rotate90Menu.Click
        ' The fixed-angle rotations all enter the same Rotate mode; only the stored angle tells
        ' 90, 180 and 270 apart.
        Try
            DeselectToolBoxes()
            Rotate90Menu.Checked = True
            IsOverHighlightedActive = True     ' This will caues OK Point to go to a crosshair.
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "Rotate"
            ' RotationAngle is stored negated: this handler stores -90, and the text box shows a
            ' positive 90 through the second negation below.
            StartUp.AppSettings.Defaults.RotationAngle = -90.0
            ' The negated Double is put into Text through implicit conversion.
            RotateAngleTextBox.Text = -StartUp.AppSettings.Defaults.RotationAngle
            StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.Rotate
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Rotate180ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Rotate180Menu.Click
        Try
            DeselectToolBoxes()
            Rotate180Menu.Checked = True
            IsOverHighlightedActive = True     ' This will caues OK Point to go to a crosshair.
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "Rotate"
            ' Stored as -180, shown as 180.
            StartUp.AppSettings.Defaults.RotationAngle = -180.0
            RotateAngleTextBox.Text = -StartUp.AppSettings.Defaults.RotationAngle
            StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.Rotate
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Rotate270ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Rotate270Menu.Click
        Try
            DeselectToolBoxes()
            Rotate270Menu.Checked = True
            IsOverHighlightedActive = True     ' This will caues OK Point to go to a crosshair.
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "Rotate"
            ' Stored as -270, shown as 270.
            StartUp.AppSettings.Defaults.RotationAngle = -270.0
            RotateAngleTextBox.Text = -StartUp.AppSettings.Defaults.RotationAngle
            StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.Rotate
        Catch ex As Exception
        End Try
    End Sub

    Private Sub RotateClickHereWhenDoneButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RotateClickHereWhenDoneButton.Click
        RotateAtThisAngle()
    End Sub

    Public Sub RotateAtThisAngle()
        Try
            DeselectToolBoxes()
            RotateAtThisAngleMenu.Checked = True
            ' Both the menu item and the button that calls this method are checked.
            RotateClickHereWhenDoneButton.Checked = True
            IsOverHighlightedActive = True     ' This will caues OK Point to go to a crosshair.
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "Rotate"
            StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.Rotate
            ' The angle is read from the text box and negated the same way the fixed rotations
            ' store it: text 45 gives -45. Val reads only the leading number, so 12abc gives -12
            ' and text with no number gives 0.
            StartUp.AppSettings.Defaults.RotationAngle = -Val(RotateAngleTextBox.Text)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub MirrorPointInXButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MirrorPointInXMenu.Click
        MirrorPointInX()
    End Sub

    Public Sub MirrorPointInX()
        Try
            DeselectToolBoxes()
            MirrorPointInXMenu.Checked = True
            IsOverHighlightedActive = True ' This will caues OK Point to go to a crosshair.
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "MirrorPointInX"
            StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.MirrorPointInXStep1
            StartUp.MyNewCurrentDocument.MyCanvasControl.PaintMe()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub MirrorPointInYButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MirrorPointInYMenu.Click
        MirrorPointInY()
    End Sub

    Public Sub MirrorPointInY()
        Try
            DeselectToolBoxes()
            MirrorPointInYMenu.Checked = True
            IsOverHighlightedActive = True ' This will caues OK Point to go to a crosshair.
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "MirrorPointInY"
            StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.MirrorPointInYStep1
            StartUp.MyNewCurrentDocument.MyCanvasControl.PaintMe()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub AlignCurvesXYButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AlignCurvesXYMenu.Click
        AlignCurvesXYGraphic()
    End Sub

    Public Sub AlignCurvesXYGraphic()
        Try
            DeselectToolBoxes()
            AlignCurvesXYMenu.Checked = True
            IsOverHighlightedActive = True     ' This will caues OK Point to go to a crosshair.
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "AlignCurveInXY"
            StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.AlignCurveInXYStep1
            StartUp.MyNewCurrentDocument.MyCanvasControl.PaintMe()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub SplitCurvesButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SplitCurvesMenu.Click
        SplitCurves()
    End Sub

    Public Sub SplitCurves()
        Try
            DeselectToolBoxes()
            SplitCurvesMenu.Checked = True
            IsOverHighlightedActive = True
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "SplitCurves"
            StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.SplitCurves
            StartUp.MyNewCurrentDocument.MyCanvasControl.PaintMe()
        Catch ex As Exception
        End Try
    End Sub


#End Region

#Region "Reset Last"

    Private Sub GridLinesButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridLinesMenu.Click
        ' The check flips outside the Try; only the repaint is guarded.
        If GridLinesMenu.Checked Then
            GridLinesMenu.Checked = False
        Else
            GridLinesMenu.Checked = True
        End If
        Try
            StartUp.MyNewCurrentDocument.MyCanvasControl.PaintMe()
        Catch ex As Exception
        End Try
    End Sub

#End Region

    Private Sub PasteStichesToStichObjectMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles PasteStichesToStichObjectMenu.Click
        Try
            SelectingItems()

            ' Each selected object gets its own new list filled from CopiedStitches; PointF is a
            ' structure, so later edits to CopiedStitches or to one object's points leave the
            ' others as they are.
            For Each iGraphicObject As GraphicOject In StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects
                If iGraphicObject.Selected Then
                    iGraphicObject.StichObjectPoints = New List(Of PointF)(CopiedStitches)
                End If
            Next

        Catch ex As Exception
        End Try
        ' UpdateUndoBuffer sits after the Try, so it runs even when the loop fails part way.
        StartUp.MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
    End Sub

    Private Sub CopyStichesMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles CopyStichesMenu.Click
        Try
            SelectingItems()
            ' Every object, selected or not, is flagged PathNeedsUpdate before RedrawJustObjects,
            ' and the redraw comes before any StichLinePoints are read below.
            For I = 0 To StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Count - 1
                StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(I).PathNeedsUpdate = True
            Next
            StartUp.MyNewCurrentDocument.MyCanvasControl.RedrawJustObjects()
            ' CopiedStitches is cleared before filling, so each copy replaces the previous one
            ' rather than adding to it.
            CopiedStitches.Clear()
            For I = 0 To StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Count - 1
                ' Stitches of several selected objects are appended in list order into one flat
                ' list: objects at indices 1 and 3 with 4 and 6 stitch points give 10 points,
                ' those of index 1 first. Each copied object is deselected as it is read.
                If StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(I).Selected Then
                    StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(I).Selected = False
                    For J = 0 To StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(I).StichLinePoints.Count - 1
                        ' A new PointF is built from the X and Y of each stitch point.
                        CopiedStitches.Add(New PointF( _
                            StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(I).StichLinePoints(J).X, _
                            StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(I).StichLinePoints(J).Y))
                    Next
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

    Private Sub PasteStichesToNewPathMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasteStichesToNewPathMenu.Click
        SelectingItems()
        ' PasteOffset grows before each paste, so successive pastes are offset by 20, then 40,
        ' then 60 in both X and Y from the copied stitches.
        PasteOffset += 20
        PasteStitches(PasteOffset, PasteOffset)
    End Sub

    Private Sub PasteStichesToNewPathAtSameLocationButton_Click(sender As Object, e As EventArgs) Handles PasteStichesToNewPathAtSameLocationButton.Click
        SelectingItems()
        ' A zero offset puts the pasted path exactly over the stitches it was copied from.
        PasteStitches(0, 0)
    End Sub

    ''' <summary>
    ''' Saves the copied stitches as a stitch pattern file: the List(Of PointF) that Open and the
    ''' "PatternFilename" row read back.
    ''' </summary>
    Private Sub PasteStitchesToStitchPatternFileToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PasteStitchesToStitchPatternFileToolStripMenuItem.Click
        Try
            Dim SaveAsDialog As New SaveFileDialog
            SaveAsDialog.Filter = "Stitch Pattern files (*.stipat)|*.stipat"
            SaveAsDialog.InitialDirectory = StartUp.AppSettings.Defaults.CurrentDirectory
            If SaveAsDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' BinaryFormatter writes CopiedStitches as it stands; an empty list still produces
                ' a file.
                Dim BF As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
                ' FileMode.Create replaces any existing file of the same name.
                Dim FS As New IO.FileStream(SaveAsDialog.FileName, IO.FileMode.Create, IO.FileAccess.Write)
                BF.Serialize(FS, CopiedStitches)
                FS.Close()
            End If
        Catch ex As Exception
            MessageBox.Show("Exception:" & ex.ToString, "Save error:")
        End Try
    End Sub

    Private Sub SelectAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectAllMenu.Click
        SelectAll()
        SelectingItems()
    End Sub

#Region "Engineering: lettering fonts"

    ' A letter of a lettering font is an "EmbroideryFont" object whose ChildGraphic holds its
    ' strokes; a font (.ewlet) is a document of letters. These items show only in EngineeringMode.

    ''' <summary>
    ''' The selected objects, in their order, become the strokes of one new selected letter at the
    ''' end of the document. Its LetterID is then set in the property grid.
    ''' </summary>
    Private Sub AddFontToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddFontToolStripMenuItem.Click
        Try
            ' The new letter is a default GraphicOject whose stitch type marks it as a letter.
            Dim Letter As New GraphicOject
            Letter.InitializeComponents()
            Letter.SetToDefaults()
            Letter.TypeOfStichLine = "EmbroideryFont"
            ' The walk runs from the end so RemoveAt(I) shifts only entries already visited, and
            ' Insert(0) during a backward walk keeps document order: selected indices 1, 4 and 6
            ' are visited as 6, 4, 1 and end as children 1, 4, 6.
            For I As Integer = MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Count - 1 To 0 Step -1
                If MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Item(I).Selected Then
                    MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Item(I).Selected = False
                    Letter.ChildGraphic.Insert(0, MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Item(I))
                    MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.RemoveAt(I)
                End If
            Next
            ' With nothing selected the letter is dropped before it is added, so no letter without
            ' strokes is made here.
            If Letter.ChildGraphic.Count = 0 Then Exit Sub
            Letter.Selected = True
            ' The letter goes to the end of the list, after the objects that were not taken into
            ' it.
            MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Add(Letter)
            MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Opens copies of the first selected letter's strokes in a new document. The letter's ID is
    ''' kept in LetterIDBeingModified, and EditingLetter spares the new document the save prompt.
    ''' </summary>
    Private Sub EditSelectedLetterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EditSelectedLetterToolStripMenuItem.Click
        Try
            ' Only the first selected letter in list order is opened; Exit For below stops the
            ' search.
            For Each Letter In MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects
                If Letter.Selected And Letter.TypeOfStichLine = "EmbroideryFont" Then
                    ' The ID is kept as an Integer so Save Edits can find this letter again by
                    ' number.
                    LetterIDBeingModified = CInt(Letter.ID)
                    ' From CreateNewDocument on, MyNewCurrentDocument is the new document, which
                    ' is why the lines below act on it and the loop over the old list ends right
                    ' after.
                    CreateNewDocument()
                    MyNewCurrentDocument.EditingLetter = True
                    ' The new document gets copies, so editing it leaves the letter's own strokes
                    ' as they are until the edits are saved back.
                    MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects = CopyOfStrokes(Letter.ChildGraphic)
                    MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
                    SelectingItems()
                    Exit For
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Run from the document Edit Selected Letter opened: copies of its objects replace the
    ''' strokes of the letter being modified, still selected in its own document.
    ''' </summary>
    Private Sub SaveEditsToSelectedLetterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaveEditsToSelectedLetterToolStripMenuItem.Click
        Try
            ' Only a document opened by Edit Selected Letter can save back.
            If Not MyNewCurrentDocument.EditingLetter Then Exit Sub
            For Each FontDocument As MyDocument In MdiChildren
                For Each Letter In FontDocument.MyCanvasControl.MyGraphicObjects
                    ' The target must sit in a document that is not itself a letter edit, and must
                    ' still be selected, of letter type and carry the kept ID; if the letter was
                    ' deselected meanwhile, no document matches and nothing changes.
                    If Not FontDocument.EditingLetter And Letter.Selected And Letter.TypeOfStichLine = "EmbroideryFont" And CInt(Letter.ID) = LetterIDBeingModified Then
                        ' Copies are written back, so the letter-edit document can go on being
                        ' edited without touching the font.
                        Letter.ChildGraphic = CopyOfStrokes(MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects)
                        FontDocument.MyCanvasControl.UpdateUndoBuffer()
                        ' DocumentStatus Changed marks the font document as edited.
                        FontDocument.DocumentStatus = "Changed"
                        ' Exit Sub stops at the first match, so a second selected letter with the
                        ' same ID keeps its old strokes.
                        Exit Sub
                    End If
                Next
            Next
        Catch ex As Exception
        End Try
    End Sub

    Private Function CopyOfStrokes(Strokes As List(Of GraphicOject)) As List(Of GraphicOject)
        ' Copies come from CopyBySerialization; each copy is then deselected and has
        ' InitializeComponents run, as every new GraphicOject here does before use, on itself and
        ' on its direct children, one level down only.
        CopyOfStrokes = MyNewCurrentDocument.MyCanvasControl.CopyBySerialization(Strokes)
        For Each Stroke In CopyOfStrokes
            Stroke.Selected = False
            Stroke.InitializeComponents()
            For Each Child In Stroke.ChildGraphic
                Child.InitializeComponents()
            Next
        Next
    End Function

    ''' <summary>
    ''' Copies pile up when one stroke is taken into a letter twice, e.g. a Paste at Same Location
    ''' left on its original before Add Font, and the letter is then sewn twice over. In every
    ''' letter, a stroke with the stitch type and path points of an earlier stroke is removed.
    ''' </summary>
    Private Sub CleanLettersOfMultipleChildObjectsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CleanLettersOfMultipleChildObjectsToolStripMenuItem.Click
        Try
            For Each Letter In MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects
                If Letter.TypeOfStichLine = "EmbroideryFont" Then
                    For I As Integer = Letter.ChildGraphic.Count - 1 To 1 Step -1
                        For J As Integer = 0 To I - 1
                            ' Two strokes match when their stitch types are equal and their path
                            ' points are equal in the same order, compared exactly: children A, B,
                            ' A-copy become A, B, while a stroke whose points differ by any amount
                            ' stays.
                            If Letter.ChildGraphic(J).TypeOfStichLine = Letter.ChildGraphic(I).TypeOfStichLine And Letter.ChildGraphic(J).PathPoints.SequenceEqual(Letter.ChildGraphic(I).PathPoints) Then
                                Letter.ChildGraphic.RemoveAt(I)
                                Exit For
                            End If
                        Next
                    Next
                End If
            Next
            ' The undo buffer is updated once, whether or not anything was removed.
            MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The last stroke of each selected letter ends with lock stitches.
    ''' </summary>
    Private Sub AddLockToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddLockToolStripMenuItem.Click
        Try
            For Each Letter In MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects
                ' ChildGraphic.Last needs at least one stroke; letters made by Add Font always
                ' have one.
                If Letter.Selected And Letter.TypeOfStichLine = "EmbroideryFont" Then Letter.ChildGraphic.Last.LockAtEnd = True
            Next
            MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Lettering places the next letter TextEndOffset after this letter's last stitch, so the
    ''' offset is how far the letter's stitches reach to the right of that stitch.
    ''' </summary>
    Private Sub SetEndOffsetToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SetEndOffsetToolStripMenuItem.Click
        Try
            For Each Letter In MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects
                If Letter.Selected And Letter.TypeOfStichLine = "EmbroideryFont" Then
                    ' The offset is the largest X of all stitch points in all strokes minus the X
                    ' of the last stitch of the last stroke, rounded by CInt: a maximum of 120 and
                    ' a last X of 95.4 give 24.6, stored as 25. It is never negative, since the
                    ' last stitch is among the points searched.
                    Letter.TextEndOffset = CInt(Letter.ChildGraphic.SelectMany(Function(Stroke) Stroke.StichLinePoints).Max(Function(P) P.X) - Letter.ChildGraphic.Last.StichLinePoints.Last.X)
                End If
            Next
            MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The strokes of every selected letter take the stitch length of the first selected object
    ''' and get stitches added to their long lines.
    ''' </summary>
    Private Sub SetAddStichesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SetAddStichesToolStripMenuItem.Click
        Try
            ' Length comes from the first selected object in list order, which may itself be a
            ' letter; with nothing selected, First throws and nothing is changed.
            Dim Length As Single = MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.First(Function(G) G.Selected).StichLength
            For Each Letter In MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects
                If Letter.Selected And Letter.TypeOfStichLine = "EmbroideryFont" Then
                    For Each Stroke In Letter.ChildGraphic
                        ' Every stroke of every selected letter gets the same value: a first
                        ' selected object with length 3.5 gives all of them 3.5.
                        Stroke.StichLength = Length
                        Stroke.AddStitchesToLines = True
                    Next
                End If
            Next
            ' One undo update covers all the letters changed in the loop.
            MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
        Catch ex As Exception
        End Try
    End Sub

#End Region

End Class
