''' <summary>
''' One row per character of a lettering object's text: its spacing and whether it is left
''' unstitched. Opened from the object's "SpacingAuto" row. DialogResult reports the mode the
''' dialog ends in: Yes for Auto, No for Manual.
''' </summary>
Public Class LetteringSpacingForm

    Public Graphic As GraphicOject

    Private Sub LetteringSpacingForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Graphic = MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(MyNewCurrentDocument.MyCanvasControl.CurrentEditingGraphic)
        If Graphic.TextSpacingAuto = "Manual" Then
            ManualRadioButton.Checked = True
        Else
            AutoRadioButton.Checked = True
        End If
        UpdateDialog()
    End Sub

    Public Sub UpdateDialog()
        SpacingDataGridView.Rows.Clear()
        For i = 0 To Graphic.LetteringText.Length - 1
            SpacingDataGridView.Rows.Add(Graphic.LetteringText(i), Graphic.TextSpacing(i), Graphic.LetterIsNotStitched(i))
        Next
        ' In Auto every letter takes the object's LetteringSpacing, so letters are spaced one by
        ' one only in Manual.
        SpacingColumn.ReadOnly = AutoRadioButton.Checked
    End Sub

    ''' <summary>
    ''' Filling the rows can raise this with the values just read; those change nothing.
    ''' </summary>
    Private Sub SpacingDataGridView_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles SpacingDataGridView.CellValueChanged
        If e.RowIndex < 0 Then Exit Sub
        Select Case e.ColumnIndex
            Case 1
                Dim Spacing As Integer = CInt(Val(SpacingDataGridView(1, e.RowIndex).Value))
                If Graphic.TextSpacing(e.RowIndex) = Spacing Then Exit Sub
                Graphic.TextSpacing(e.RowIndex) = Spacing
            Case 2
                Dim NotStitched As Boolean = SpacingDataGridView(2, e.RowIndex).Value
                If Graphic.LetterIsNotStitched(e.RowIndex) = NotStitched Then Exit Sub
                Graphic.LetterIsNotStitched(e.RowIndex) = NotStitched
            Case Else
                Exit Sub
        End Select
        UpdateGraphic()
    End Sub

    Private Sub SpacingDataGridView_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles SpacingDataGridView.CurrentCellDirtyStateChanged
        ' A check box cell reports its new value only once committed.
        If TypeOf SpacingDataGridView.CurrentCell Is DataGridViewCheckBoxCell Then
            SpacingDataGridView.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    Private Sub AutoRadioButton_Click(sender As Object, e As EventArgs) Handles AutoRadioButton.Click
        Graphic.TextSpacingAuto = "Auto"
        ' As a LetteringSpacing change does in Auto, every letter takes the object's spacing.
        For i = 0 To Graphic.TextSpacing.Count - 1
            Graphic.TextSpacing(i) = Graphic.TextSpacingValue
        Next
        UpdateDialog()
        UpdateGraphic()
    End Sub

    Private Sub ManualRadioButton_Click(sender As Object, e As EventArgs) Handles ManualRadioButton.Click
        Graphic.TextSpacingAuto = "Manual"
        UpdateDialog()
        UpdateGraphic()
    End Sub

    ''' <summary>
    ''' The lettering is rebuilt from the letters' spacing on the next redraw.
    ''' </summary>
    Private Sub UpdateGraphic()
        Try
            Graphic.PathNeedsUpdate = True
            Graphic.StichesNeedUpdate = True
            MyNewCurrentDocument.MyCanvasControl.UpdatePropertyGrid()
            MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
            MyNewCurrentDocument.MyCanvasControl.RedrawJustObjects()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub OKButton_Click(sender As Object, e As EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub

    Private Sub LetteringSpacingForm_Closed(sender As Object, e As EventArgs) Handles MyBase.Closed
        If AutoRadioButton.Checked Then
            Me.DialogResult = DialogResult.Yes
        Else
            Me.DialogResult = DialogResult.No
        End If
    End Sub

End Class
