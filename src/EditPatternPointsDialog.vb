''' <summary>
''' Shows the stitch points of the current document's graphic objects as a grid of cells, lets the
''' user toggle cells between black and white, and writes the black cells back as points. On load,
''' the grid is sized from the first graphic object's ProgWidth and ProgHeight, and every object's
''' points are painted black. Update clears every object's points, marks each object Manual and in
''' need of a stitch update, then adds all black cells to the first object and redraws. The Auto and
''' Manual buttons close the dialog with Yes or No. The dialog's position is restored on load and
''' saved on close through MyTopForm.
''' </summary>
Public Class EditPatternPointsDialog

    Private Sub AutoButton_Click(sender As Object, e As EventArgs) Handles AutoButton.Click
        DialogResult = DialogResult.Yes
        Me.Close()
    End Sub

    Private Sub ManualButton_Click(sender As Object, e As EventArgs) Handles ManualButton.Click
        DialogResult = DialogResult.No
        Me.Close()
    End Sub

    Private Sub EditPatternPointsDialog_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim Y As Integer = 0
        Dim X As Integer = 0


        FillPointsDataGridView.Columns.Clear()
        FillPointsDataGridView.Rows.Clear()
        ' Columns map to X and rows to Y, both sized from the first object, so that object must
        ' exist.
        FillPointsDataGridView.ColumnCount = MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(0).ProgWidth
        FillPointsDataGridView.RowCount = MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(0).ProgHeight


        Me.Left = MyTopForm.EditPatternPointsDialogLeft
        Me.Top = MyTopForm.EditPatternPointsDialogTop

        For i = 0 To FillPointsDataGridView.Rows.Count - 1
            FillPointsDataGridView.Rows(i).Height = 10
        Next
        For i = 0 To FillPointsDataGridView.Columns.Count - 1
            FillPointsDataGridView.Columns(i).Width = 10
        Next
        For Each CurrentObject In MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects
            For Each p In CurrentObject.StichObjectPoints
                ' Out-of-range points are clamped to the nearest edge cell; e.g. on a 100x50 grid,
                ' (-3, 500) lands in cell (0, 49).
                Y = CInt(p.Y)
                If Y < 0 Then Y = 0
                If Y > FillPointsDataGridView.RowCount - 1 Then Y = FillPointsDataGridView.RowCount - 1
                X = CInt(p.X)
                If X < 0 Then X = 0
                If X > FillPointsDataGridView.ColumnCount - 1 Then X = FillPointsDataGridView.ColumnCount - 1
                FillPointsDataGridView(X, Y).Style.BackColor = Color.Black
            Next
        Next
        FillPointsDataGridView.ClearSelection()
    End Sub

    Private Sub FillPointsDataGridView_CellMouseUp(sender As Object, e As DataGridViewCellMouseEventArgs) Handles FillPointsDataGridView.CellMouseUp
        Try
            ' Header clicks carry index -1, and the empty Catch ignores the exception this raises.
            If FillPointsDataGridView(e.ColumnIndex, e.RowIndex).Style.BackColor = Color.Black Then
                FillPointsDataGridView(e.ColumnIndex, e.RowIndex).Style.BackColor = Color.White
            Else
                FillPointsDataGridView(e.ColumnIndex, e.RowIndex).Style.BackColor = Color.Black
            End If
            FillPointsDataGridView.ClearSelection()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub UpdateButton_Click(sender As Object, e As EventArgs) Handles UpdateButton.Click
        For Each CurrentObject In MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects
            ' Every object loses its points, but the loop below adds the black cells only to the
            ' first object, row by row.
            CurrentObject.StichObjectPoints.Clear()
            CurrentObject.FillState = "Manual"
            CurrentObject.StichesNeedUpdate = True
        Next


        For i = 0 To FillPointsDataGridView.Rows.Count - 1
            For n = 0 To FillPointsDataGridView.Columns.Count - 1
                If FillPointsDataGridView(n, i).Style.BackColor = Color.Black Then
                    MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(0).StichObjectPoints.Add(New PointF(CSng(n), CSng(i)))
                End If
            Next
        Next

        MyNewCurrentDocument.MyCanvasControl.RedrawJustObjects()
    End Sub


    Private Sub EditPatternPointsDialog_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        ' Load reads these values to reopen the dialog in the same place.
        MyTopForm.EditPatternPointsDialogLeft = Me.Left
        MyTopForm.EditPatternPointsDialogTop = Me.Top
    End Sub

End Class
