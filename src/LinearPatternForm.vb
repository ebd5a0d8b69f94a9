''' <summary>
''' Dialog that repeats the copied graphics in a row: Number in all, each copy one X/Y step on from
''' the one before (Y shown upward, as in the other dialogs). Its values live in
''' StartUp.AppSettings.LinearPattern; it has the shape of CircularPatternForm.
''' </summary>
Public Class LinearPatternForm
    Dim GraphicsCreated As Boolean = False
    Dim StichLinesButtonState As Boolean
    Dim StichPointsButtonState As Boolean
    Dim PathPointsButtonState As Boolean

    Private Sub LinearPatternForm_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            UpdateVariables()
            StartUp.MyTopForm.StichLinesMenu.Checked = StichLinesButtonState
            StartUp.MyTopForm.StichPointsMenu.Checked = StichPointsButtonState
            StartUp.MyTopForm.PathPointsMenu.Checked = PathPointsButtonState
            StartUp.MyNewCurrentDocument.MyCanvasControl.UpdateThumbnailGrid = True
            StartUp.MyNewCurrentDocument.MyCanvasControl.RedrawJustObjects()
            StartUp.MyTopForm.PatternDialogLeft = Me.Left
            StartUp.MyTopForm.PatternDialogTop = Me.Top
            StartUp.MyTopForm.SelectingItems()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub LinearPatternForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            StartUp.MyTopForm.CopyGraphics()
            StartUp.MyTopForm.DeselectToolBoxes()
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "LinearPatternMode"
            StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.LinearPatternMode
            NumberTextBox.Text = StartUp.AppSettings.LinearPattern.Number
            XTextBox.Text = StartUp.AppSettings.LinearPattern.X.ToString(Globalization.CultureInfo.InvariantCulture)
            YTextBox.Text = StartUp.AppSettings.LinearPattern.Y.ToString(Globalization.CultureInfo.InvariantCulture)
            StichLinesButtonState = StartUp.MyTopForm.StichLinesMenu.Checked
            StichPointsButtonState = StartUp.MyTopForm.StichPointsMenu.Checked
            PathPointsButtonState = StartUp.MyTopForm.PathPointsMenu.Checked
            Me.Left = StartUp.MyTopForm.PatternDialogLeft
            Me.Top = StartUp.MyTopForm.PatternDialogTop
        Catch ex As Exception
        End Try
    End Sub

    Public Sub UpdateVariables()
        StartUp.AppSettings.LinearPattern.Number = Val(NumberTextBox.Text)
        StartUp.AppSettings.LinearPattern.X = Val(XTextBox.Text)
        StartUp.AppSettings.LinearPattern.Y = Val(YTextBox.Text)
    End Sub

    Private Sub OKButton_Click(sender As Object, e As EventArgs) Handles OKButton.Click
        ' After a preview the copies and their undo step already exist.
        If Not GraphicsCreated Then
            UpdateVariables()
            PatternOjects()
            StartUp.MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Pastes the copied graphics Number - 1 times, copy k moved k steps on; the originals stay.
    ''' </summary>
    Public Sub PatternOjects()
        For i As Integer = 1 To StartUp.AppSettings.LinearPattern.Number - 1
            StartUp.MyTopForm.Paste(i * StartUp.AppSettings.LinearPattern.X, -i * StartUp.AppSettings.LinearPattern.Y)
        Next
    End Sub

    Private Sub PreviewButton_Click(sender As Object, e As EventArgs) Handles PreviewButton.Click
        UpdateVariables()
        StartUp.MyTopForm.StichLinesMenu.Checked = False
        StartUp.MyTopForm.StichPointsMenu.Checked = False
        StartUp.MyTopForm.PathPointsMenu.Checked = True
        ' The copies of the last preview are the selected objects.
        StartUp.MyTopForm.DeleteGraphObjects()
        PatternOjects()
        StartUp.MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
        GraphicsCreated = True
    End Sub
End Class
