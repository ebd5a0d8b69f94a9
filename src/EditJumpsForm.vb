''' <summary>
''' Edits the jump into one object: Auto or Manual, and the anchor points the jump line passes
''' through. Opened from the object's "EditJumpStitches" row, and again by the canvas once drawn
''' anchor points are handed over. DialogResult reports the mode the dialog ends in: Yes for
''' Auto, No for Manual.
''' </summary>
Public Class EditJumpsForm

    Public Graphic As GraphicOject

    Private Sub EditJumpsForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Graphic = MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(MyNewCurrentDocument.MyCanvasControl.CurrentEditingGraphic)
        If Graphic.EditJumpStitches = "Manual" Then
            ManualRadioButton.Checked = True
        Else
            AutoRadioButton.Checked = True
        End If
        Me.Left = MyTopForm.JumpStitchDialogLeft
        Me.Top = MyTopForm.JumpStitchDialogTop
    End Sub

    ''' <summary>
    ''' The mode is also written to the object here, because the canvas ignores what the dialog
    ''' returns when it reopens it.
    ''' </summary>
    Private Sub AutoRadioButton_Click(sender As Object, e As EventArgs) Handles AutoRadioButton.Click
        Graphic.EditJumpStitches = "Auto"
        MyNewCurrentDocument.MyCanvasControl.UpdatePropertyGrid()
        MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
    End Sub

    Private Sub ManualRadioButton_Click(sender As Object, e As EventArgs) Handles ManualRadioButton.Click
        Graphic.EditJumpStitches = "Manual"
        MyNewCurrentDocument.MyCanvasControl.UpdatePropertyGrid()
        MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
    End Sub

    ''' <summary>
    ''' The dialog closes so the canvas can take the clicks. The canvas's right click appends the
    ''' drawn points to the selected object's JumpAnchorPoints and opens this dialog again.
    ''' </summary>
    Private Sub AddAnchorPointsButton_Click(sender As Object, e As EventArgs) Handles AddAnchorPointsButton.Click
        ManualRadioButton.Checked = True
        Graphic.EditJumpStitches = "Manual"
        With MyNewCurrentDocument.MyCanvasControl
            .CurrentMode = "AddingJumpAnchorPoints"
            .CreateNewGraphObject()
            ' The preview runs from the last stitch of the object stitched before this one (-1 is
            ' the design origin) to this object's first stitch, as the jump line does.
            .ToGraphicID = .CurrentEditingGraphic
            .FromGraphicId = -1
            For k = .CurrentEditingGraphic - 1 To 0 Step -1
                If (Not .MyGraphicObjects(k).ShowImage) And .MyGraphicObjects(k).TypeOfStichLine <> "Cutwork" Then
                    .FromGraphicId = k
                    Exit For
                End If
            Next
        End With
        MyTopForm.InstructionStatusBar.Text = My.Resources.JumpAnchorPointsStep1
        Me.Close()
    End Sub

    Private Sub ClearAnchorPointsButton_Click(sender As Object, e As EventArgs) Handles ClearAnchorPointsButton.Click
        Try
            Graphic.JumpAnchorPoints.Clear()
            Graphic.PathNeedsUpdate = True
            Graphic.StichesNeedUpdate = True
            MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
            MyNewCurrentDocument.MyCanvasControl.RedrawJustObjects()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub OKButton_Click(sender As Object, e As EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub

    Private Sub EditJumpsForm_Closed(sender As Object, e As EventArgs) Handles MyBase.Closed
        If AutoRadioButton.Checked Then
            Me.DialogResult = DialogResult.Yes
        Else
            Me.DialogResult = DialogResult.No
        End If

        ' While anchor points are being drawn, jump editing stays on so the drawing can finish.
        If MyNewCurrentDocument.MyCanvasControl.CurrentMode <> "AddingJumpAnchorPoints" Then
            MyNewCurrentDocument.MyCanvasControl.EditingJumpStitches = False
            MyTopForm.SelectingItems()
        End If

        MyTopForm.JumpStitchDialogLeft = Me.Left
        MyTopForm.JumpStitchDialogTop = Me.Top
    End Sub

End Class
