''' <summary>
''' A dialog for viewing and editing the fill order of the sections of the graphic object currently
''' being edited on the canvas. UpdateDialog copies the object's SectionOrdering into a five-column
''' grid: show, section ID, direction, start-path action and start/stop direction. Cell clicks, the
''' up/down buttons and combine mode then edit either the grid or the object directly. Grid-only
''' edits such as reordering reach the object only through UpdateGraphicObject, which runs from the
''' Update button or when a combine completes. Closing reports Auto or Manual through DialogResult
''' and saves the dialog's position for the next load.
''' </summary>
Public Class SectionSorting

    Public AddingStartLines As Boolean = False
    ''' <summary>
    ''' Counts clicks on the ID column while CurrentMode is "Combining"; the second click completes
    ''' a pair and resets the count to 0.
    ''' </summary>
    Public NumberClicksForCombiningSection As Integer = 0
    ''' <summary>
    ''' Either "Combining", set by the Combine button, or empty; only combining changes how
    ''' ID-column clicks are handled.
    ''' </summary>
    Public CurrentMode As String = ""
    ''' <summary>
    ''' Last clicked cell, set by SectionsDataGridView_CellClick; its row is the one
    ''' MoveSectionsUpDown moves and the one the Update button marks as the selected section.
    ''' </summary>
    Public CurrentColumnIndex As Integer
    Public CurrentRowIndex As Integer
    ''' <summary>
    ''' The graphic object being edited, taken from the canvas list at CurrentEditingGraphic on load
    ''' and read again after Undo or Redo.
    ''' </summary>
    Public Graphic As GraphicOject
    ''' <summary>
    ''' Section IDs from the first and second ID-column clicks of a combine.
    ''' </summary>
    Public CombineObject1 As Integer
    Public CombineObject2 As Integer

    Private Sub SectionSorting_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Graphic must be set first, since UpdateCanvas and UpdateDialog both read it.
        Graphic = MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(MyNewCurrentDocument.MyCanvasControl.CurrentEditingGraphic)
        UpdateCanvas()
        MyNewCurrentDocument.MyCanvasControl.UpdatePropertyGrid()
        UpdateDialog(True)
        ' Restore the position saved by SectionSorting_Closed.
        Me.Left = MyTopForm.SortingDialogLeft
        Me.Top = MyTopForm.SortingDialogTop
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from Graphic.SectionOrdering. Clear drops the existing rows first; without
    ''' it, cells are overwritten in place, and a start-path cell whose graphic isn't found keeps
    ''' its old text.
    ''' </summary>
    Public Sub UpdateDialog(Clear As Boolean)

        MyTopForm.InstructionStatusBar.Text = My.Resources.EditFillSections

        If Clear Then
            SectionsDataGridView.Rows.Clear()
        End If

        ' Every editing control is enabled only in Manual mode; any other EditFillOrder value
        ' selects Auto and leaves the grid read-only.
        If Graphic.EditFillOrder = "Manual" Then
            ManualRadioButton.Checked = True
            CombineSectionsButton.Enabled = True
            DownButton.Enabled = True
            UpButton.Enabled = True
            SectionsDataGridView.Enabled = True
            UpdateButton.Enabled = True
            SelectAllButton.Enabled = True
            UnselectAllButton.Enabled = True
        Else
            AutoRadioButton.Checked = True
            CombineSectionsButton.Enabled = False
            DownButton.Enabled = False
            UpButton.Enabled = False
            SectionsDataGridView.Enabled = False
            UpdateButton.Enabled = False
            SelectAllButton.Enabled = False
            UnselectAllButton.Enabled = False
        End If

        SectionsDataGridView.RowCount = Graphic.SectionOrdering.Count

        For Index As Integer = 0 To SectionsDataGridView.RowCount - 1
            ' SectionOrdering is read two ways: the entry at position Index gives the ID of the
            ' section filled at that place in the order, while a section's show and direction
            ' flags are kept on the entry whose position equals its ID. E.g. if position 0 holds
            ' ID 3, row 0 shows entry 3's flags.
            SectionsDataGridView(0, Index).Value = Graphic.SectionOrdering(Graphic.SectionOrdering(Index).SectionID).ShowSection
            SectionsDataGridView(1, Index).Value = Graphic.SectionOrdering(Index).SectionID

            If Graphic.SectionOrdering(Graphic.SectionOrdering(Index).SectionID).IsBackwards Then
                SectionsDataGridView(2, Index).Value = "Reverse"
            Else
                SectionsDataGridView(2, Index).Value = "Forward"
            End If

            Dim MyGraphic As GraphicOject
            ' Start-path graphics carry the ordering ID plus one, so ID 3 looks up section 4. A
            ' found graphic that has points and is marked as a start path offers Delete; otherwise
            ' it offers Add.
            MyGraphic = MyNewCurrentDocument.MyCanvasControl.ReturnGraphicForSectionID(Graphic, Graphic.SectionOrdering(Index).SectionID + 1)
            If Not IsNothing(MyGraphic) Then
                If MyGraphic.PathPoints.Count > 0 And MyGraphic.IsSectionStartPath Then
                    SectionsDataGridView(3, Index).Value = "Delete"
                Else
                    SectionsDataGridView(3, Index).Value = "Add"
                End If
            End If

            If Graphic.SectionOrdering(Graphic.SectionOrdering(Index).SectionID).IsStartStopReversed Then
                SectionsDataGridView(4, Index).Value = "Reverse"
            Else
                SectionsDataGridView(4, Index).Value = "Forward"
            End If


        Next

        ' A saved scroll row at or past RowCount, or below zero, falls back to the top row.
        If Graphic.CurrentTopOfGridItem >= SectionsDataGridView.RowCount Then
            Graphic.CurrentTopOfGridItem = 0
        End If

        If Graphic.CurrentTopOfGridItem < 0 Then
            Graphic.CurrentTopOfGridItem = 0
        End If

        SectionsDataGridView.FirstDisplayedScrollingRowIndex = Graphic.CurrentTopOfGridItem

        ' Combining sections leaves fewer rows, so a selected row past them falls back to the top.
        If Graphic.CurrentSectionSelectedItem >= SectionsDataGridView.RowCount Then
            Graphic.CurrentSectionSelectedItem = 0
        End If

        ' Repaint the ID-column markers once the selected row has been brought into range.
        CyanIndicatedCells()

    End Sub

    ''' <summary>
    ''' Colors the ID column to show progress through the order: rows before
    ''' CurrentSectionSelectedItem are light cyan, that row is light pink and the rest are white.
    ''' E.g. with the value 2, rows 0 and 1 are cyan and row 2 is pink. The value must be a valid
    ''' row, which UpdateDialog's range check provides.
    ''' </summary>
    Public Sub CyanIndicatedCells()
        For Index As Integer = 0 To SectionsDataGridView.RowCount - 1
            SectionsDataGridView(1, Index).Style.BackColor = Color.White
        Next

        For index2 As Integer = 0 To Graphic.CurrentSectionSelectedItem - 1
            SectionsDataGridView(1, index2).Style.BackColor = Color.LightCyan
        Next

        SectionsDataGridView(1, Graphic.CurrentSectionSelectedItem).Style.BackColor = Color.LightPink
    End Sub

    ''' <summary>
    ''' Writes the grid back into the graphic. Each row's ID becomes the order at that position, and
    ''' the direction and start/stop columns set the flags on the entry indexed by that ID. Show
    ''' flags aren't read here because clicks and the select buttons set them on the object
    ''' directly. The path and stitches are flagged for rebuilding, and the undo buffer records the
    ''' result.
    ''' </summary>
    Public Sub UpdateGraphicObject()

        For Index As Integer = 0 To SectionsDataGridView.RowCount - 1
            Graphic.SectionOrdering.Item(Index).SectionID = SectionsDataGridView(1, Index).Value

            If SectionsDataGridView(2, Index).Value = "Reverse" Then
                Graphic.SectionOrdering.Item(SectionsDataGridView(1, Index).Value).IsBackwards = True
            Else
                Graphic.SectionOrdering.Item(SectionsDataGridView(1, Index).Value).IsBackwards = False
            End If

            If SectionsDataGridView(4, Index).Value = "Reverse" Then
                Graphic.SectionOrdering.Item(SectionsDataGridView(1, Index).Value).IsStartStopReversed = True
            Else
                Graphic.SectionOrdering.Item(SectionsDataGridView(1, Index).Value).IsStartStopReversed = False
            End If
            Graphic.PathNeedsUpdate = True
            Graphic.StichesNeedUpdate = True
        Next

        MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()

    End Sub

    ''' <summary>
    ''' Refreshes the canvas zoom, then updates the grid cells in place without clearing the rows.
    ''' </summary>
    Public Sub UpdateCanvas()
        MyTopForm.UpdateZoom()
        UpdateDialog(False)
    End Sub

    Private Sub ZoomInButton_Click(sender As System.Object, e As System.EventArgs) Handles ZoomInButton.Click
        MyTopForm.ZoomIn()
    End Sub

    Private Sub ZoomOutButton_Click(sender As System.Object, e As System.EventArgs) Handles ZoomOutButton.Click
        MyTopForm.ZoomOut()
    End Sub

    ''' <summary>
    ''' The pan buttons shift the canvas origin by 100 units on one axis, with negative Y moving up,
    ''' then redraw.
    ''' </summary>
    Private Sub PanUpButton_Click(sender As System.Object, e As System.EventArgs) Handles PanUpButton.Click
        MyNewCurrentDocument.MyCanvasControl.CanvasStartX += 0
        MyNewCurrentDocument.MyCanvasControl.CanvasStartY += -100
        UpdateCanvas()
    End Sub

    Private Sub PanDownButton_Click(sender As System.Object, e As System.EventArgs) Handles PanDownButton.Click
        MyNewCurrentDocument.MyCanvasControl.CanvasStartX += 0
        MyNewCurrentDocument.MyCanvasControl.CanvasStartY += 100
        UpdateCanvas()
    End Sub

    Private Sub PanRightButton_Click(sender As System.Object, e As System.EventArgs) Handles PanRightButton.Click
        MyNewCurrentDocument.MyCanvasControl.CanvasStartX += 100
        MyNewCurrentDocument.MyCanvasControl.CanvasStartY += 0
        UpdateCanvas()
    End Sub

    Private Sub PanLeftButton_Click(sender As System.Object, e As System.EventArgs) Handles PanLeftButton.Click
        MyNewCurrentDocument.MyCanvasControl.CanvasStartX += -100
        MyNewCurrentDocument.MyCanvasControl.CanvasStartY += 0
        UpdateCanvas()
    End Sub

    Private Sub SectionsDataGridView_CellClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles SectionsDataGridView.CellClick

        ' Clicks on the column header arrive with RowIndex -1 and are ignored.
        If e.RowIndex >= 0 Then

            CurrentRowIndex = e.RowIndex
            CurrentColumnIndex = e.ColumnIndex
            ' Save the scroll position so the rebuild in UpdateDialog returns to the same view.
            Graphic.CurrentTopOfGridItem = SectionsDataGridView.FirstDisplayedScrollingRowIndex

            Select Case e.ColumnIndex

            'Header Selected
                Case -1
                    ' A row-header click moves the pink selected-section marker to this row.
                    Graphic.CurrentSectionSelectedItem = e.RowIndex
                    UpdateCanvas()
                    UpdateDialog(False)
                Case 0 'Show Selected
                    ' Toggles the show flag on the entry indexed by this row's section ID, then
                    ' redraws.
                    If Graphic.SectionOrdering(SectionsDataGridView(1, e.RowIndex).Value).ShowSection Then
                        Graphic.SectionOrdering(SectionsDataGridView(1, e.RowIndex).Value).ShowSection = False
                    Else
                        Graphic.SectionOrdering(SectionsDataGridView(1, e.RowIndex).Value).ShowSection = True
                    End If
                    UpdateCanvas()
                    UpdateDialog(False)

                Case 1 ' ID Selected

                    ' Reset the markers, then highlight the clicked ID.
                    CyanIndicatedCells()
                    SectionsDataGridView(1, e.RowIndex).Style.BackColor = SystemColors.MenuHighlight
                    If CurrentMode = "Combining" Then
                        NumberClicksForCombiningSection += 1
                        Select Case NumberClicksForCombiningSection
                            Case 1 ' First Section Selected
                                CombineObject1 = SectionsDataGridView(1, e.RowIndex).Value
                            Case 2 ' Second Section Selected
                                CombineObject2 = SectionsDataGridView(1, e.RowIndex).Value
                                ' The pair is appended in ascending order, separated by colons.
                                ' E.g. with CombineSections "1:2", clicking 5 then 3 gives
                                ' "1:2:3:5"; an empty string gets just "3:5".
                                If CombineObject1 < CombineObject2 Then
                                    If Not Graphic.CombineSections = "" Then
                                        Graphic.CombineSections = Graphic.CombineSections & ":" & CombineObject1 & ":" & CombineObject2
                                    Else
                                        Graphic.CombineSections = CombineObject1 & ":" & CombineObject2
                                    End If
                                Else
                                    If Not Graphic.CombineSections = "" Then
                                        Graphic.CombineSections = Graphic.CombineSections & ":" & CombineObject2 & ":" & CombineObject1
                                    Else
                                        Graphic.CombineSections = CombineObject2 & ":" & CombineObject1
                                    End If
                                End If

                                ' Leave combining mode and commit the grid to the object before
                                ' rebuilding the rows.
                                SectionsDataGridView.ClearSelection()
                                CurrentMode = ""
                                NumberClicksForCombiningSection = 0
                                UpdateGraphicObject()
                                MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
                                UpdateDialog(False)
                        End Select
                    End If
                Case 2 ' Forward Reverse

                    ' Flips the direction cell and the object's flag together, so this change
                    ' doesn't wait for Update.
                    If SectionsDataGridView(2, e.RowIndex).Value = "Reverse" Then
                        SectionsDataGridView(2, e.RowIndex).Value = "Forward"
                        Graphic.SectionOrdering(SectionsDataGridView(1, e.RowIndex).Value).IsBackwards = False
                    Else
                        SectionsDataGridView(2, e.RowIndex).Value = "Reverse"
                        Graphic.SectionOrdering(SectionsDataGridView(1, e.RowIndex).Value).IsBackwards = True
                    End If
                    MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
                Case 3 ' Add Delete Path
                    If SectionsDataGridView(3, e.RowIndex).Value = "Delete" Then

                        Dim MyGraphic As GraphicOject
                        MyGraphic = MyNewCurrentDocument.MyCanvasControl.ReturnGraphicForSectionID(Graphic, SectionsDataGridView(1, e.RowIndex).Value + 1)
                        If Not IsNothing(MyGraphic) Then
                            ' Emptying the start-path graphic's points makes UpdateDialog offer
                            ' Add for this section next time.
                            MyGraphic.PathPoints.Clear()
                            MyGraphic.PointTypes.Clear()
                            MyGraphic.NodeSnaps.Clear()
                            SectionsDataGridView(3, e.RowIndex).Value = "Add"
                        End If
                    Else
                        ' Adding a start path hands control to the canvas: the canvas switches to
                        ' drawing mode with a new graph object tied to the section ID plus one,
                        ' and the dialog closes. The mode check in SectionSorting_Closed then
                        ' keeps section editing active.
                        MyNewCurrentDocument.MyCanvasControl.CurrentMode = "AddingSectionStartPath"
                        MyNewCurrentDocument.MyCanvasControl.CreateNewGraphObject()
                        MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.SectionID = SectionsDataGridView(1, e.RowIndex).Value + 1
                        MyTopForm.InstructionStatusBar.Text = My.Resources.SectionStartingPath
                        Me.DialogResult = Windows.Forms.DialogResult.No

                        Me.Close()

                    End If
                    MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
                Case 4

                    ' Same toggle as the direction column, applied to the start/stop flag.
                    If SectionsDataGridView(4, e.RowIndex).Value = "Reverse" Then
                        SectionsDataGridView(4, e.RowIndex).Value = "Forward"
                        Graphic.SectionOrdering(SectionsDataGridView(1, e.RowIndex).Value).IsStartStopReversed = False
                    Else
                        SectionsDataGridView(4, e.RowIndex).Value = "Reverse"
                        Graphic.SectionOrdering(SectionsDataGridView(1, e.RowIndex).Value).IsStartStopReversed = True
                    End If
                    MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()

            End Select

        End If
    End Sub

    ''' <summary>
    ''' Reports the fill mode through DialogResult: Yes for Auto, No for Manual. Unless the canvas
    ''' is waiting for a start path to be drawn, section editing ends and the main form returns to
    ''' selecting. The position is saved for the next load.
    ''' </summary>
    Private Sub SectionSorting_Closed(sender As Object, e As System.EventArgs) Handles MyBase.Closed

        If AutoRadioButton.Checked Then
            Me.DialogResult = Windows.Forms.DialogResult.Yes
        End If

        If ManualRadioButton.Checked Then
            Me.DialogResult = Windows.Forms.DialogResult.No
        End If

        If MyNewCurrentDocument.MyCanvasControl.CurrentMode <> "AddingSectionStartPath" Then
            MyNewCurrentDocument.MyCanvasControl.EditingSectionOrders = False
            MyTopForm.SelectingItems()
        End If

        MyTopForm.SortingDialogLeft = Me.Left
        MyTopForm.SortingDialogTop = Me.Top

        Me.Close()
    End Sub

    Private Sub AutoRadioButton_Click(sender As System.Object, e As System.EventArgs) Handles AutoRadioButton.Click
        ' Switching mode changes EditFillOrder, records undo and rebuilds the grid so the
        ' controls' enabled state follows.
        Graphic.EditFillOrder = "Auto"
        MyNewCurrentDocument.MyCanvasControl.UpdatePropertyGrid()
        MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
        UpdateDialog(True)
    End Sub

    Private Sub ManualRadioButton_Click(sender As System.Object, e As System.EventArgs) Handles ManualRadioButton.Click
        Graphic.EditFillOrder = "Manual"
        MyNewCurrentDocument.MyCanvasControl.UpdatePropertyGrid()
        MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
        UpdateDialog(True)
    End Sub

    Private Sub CombineSectionsButton_Click(sender As System.Object, e As System.EventArgs) Handles CombineSectionsButton.Click
        MyTopForm.InstructionStatusBar.Text = My.Resources.CombineSections
        ' The next two ID-column clicks form a pair; resetting the count discards any half-made
        ' pair.
        CurrentMode = "Combining"
        NumberClicksForCombiningSection = 0
    End Sub

    Private Sub UpButton_Click(sender As System.Object, e As System.EventArgs) Handles UpButton.Click
        MoveSectionsUpDown(-1)
    End Sub

    Private Sub DownButton_Click(sender As System.Object, e As System.EventArgs) Handles DownButton.Click
        MoveSectionsUpDown(1)
    End Sub

    ''' <summary>
    ''' Moves the CurrentRowIndex row by Increment (-1 up, +1 down) in the grid only; the object
    ''' changes when Update runs UpdateGraphicObject. All five columns are copied into lists, the
    ''' row is removed and reinserted, and the lists are written back. E.g. IDs 0,1,2,3 with row 2
    ''' and Increment -1: removal gives 0,1,3, insertion at 1 gives 0,2,1,3, and the row becomes 1.
    ''' </summary>
    Public Sub MoveSectionsUpDown(ByVal Increment As Integer)
        Dim Column0List As New List(Of Boolean)
        Dim Column1List As New List(Of String)
        Dim Column2List As New List(Of String)
        Dim Column3List As New List(Of String)
        Dim Column4List As New List(Of String)

        If CurrentRowIndex < 1 Then CurrentRowIndex = 0
        Try

            For Index As Integer = 0 To SectionsDataGridView.RowCount - 1
                Column0List.Add(SectionsDataGridView(0, Index).Value)
                Column1List.Add(SectionsDataGridView(1, Index).Value)
                Column2List.Add(SectionsDataGridView(2, Index).Value)
                Column3List.Add(SectionsDataGridView(3, Index).Value)
                Column4List.Add(SectionsDataGridView(4, Index).Value)
            Next

            Dim Temp0, Temp1, Temp2, Temp3, Temp4 As String

            Temp0 = Column0List(CurrentRowIndex)
            Temp1 = Column1List(CurrentRowIndex)
            Temp2 = Column2List(CurrentRowIndex)
            Temp3 = Column3List(CurrentRowIndex)
            Temp4 = Column4List(CurrentRowIndex)

            ' At either end the insert index is -1 or past the shortened list, so Insert throws
            ' before any cell is written, and the catch leaves the grid as it was.
            Column0List.RemoveAt(CurrentRowIndex)
            Column0List.Insert(CurrentRowIndex + Increment, Temp0)

            Column1List.RemoveAt(CurrentRowIndex)
            Column1List.Insert(CurrentRowIndex + Increment, Temp1)

            Column2List.RemoveAt(CurrentRowIndex)
            Column2List.Insert(CurrentRowIndex + Increment, Temp2)

            Column3List.RemoveAt(CurrentRowIndex)
            Column3List.Insert(CurrentRowIndex + Increment, Temp3)

            Column4List.RemoveAt(CurrentRowIndex)
            Column4List.Insert(CurrentRowIndex + Increment, Temp4)

            For Index As Integer = 0 To SectionsDataGridView.RowCount - 1
                SectionsDataGridView(0, Index).Value = Column0List(Index)
                SectionsDataGridView(1, Index).Value = Column1List(Index)
                SectionsDataGridView(1, Index).Style.BackColor = Color.White
                SectionsDataGridView(2, Index).Value = Column2List(Index)
                SectionsDataGridView(3, Index).Value = Column3List(Index)
                SectionsDataGridView(4, Index).Value = Column4List(Index)

            Next

            SectionsDataGridView.ClearSelection()
            ' The moved row keeps the highlight, so repeated clicks keep moving the same section.
            CurrentRowIndex += Increment

            CyanIndicatedCells()
            SectionsDataGridView(1, CurrentRowIndex).Style.BackColor = SystemColors.MenuHighlight
        Catch ex As Exception

        End Try


    End Sub

    Private Sub UndoButton_Click(sender As System.Object, e As System.EventArgs) Handles UndoButton.Click
        MyNewCurrentDocument.MyCanvasControl.UndoOperation()
        ' Read the graphic from the canvas again after undoing so the dialog edits whatever the
        ' list now holds at that index.
        Graphic = MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(MyNewCurrentDocument.MyCanvasControl.CurrentEditingGraphic)
        Graphic.Selected = True
        UpdateDialog(True)
        UpdateCanvas()
    End Sub

    Private Sub RedoButton_Click(sender As System.Object, e As System.EventArgs) Handles RedoButton.Click
        MyNewCurrentDocument.MyCanvasControl.RedoOperation()
        Graphic = MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(MyNewCurrentDocument.MyCanvasControl.CurrentEditingGraphic)
        Graphic.Selected = True
        UpdateDialog(True)
        UpdateCanvas()
    End Sub

    Private Sub UpdateButton_Click(sender As System.Object, e As System.EventArgs) Handles UpdateButton.Click
        ' Marks the last clicked row as the selected section, commits the grid order and flags to
        ' the object, then rebuilds the grid from it.
        Graphic.CurrentSectionSelectedItem = CurrentRowIndex
        UpdateGraphicObject()
        UpdateDialog(True)
        MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()

    End Sub

    Private Sub SelectAllButton_Click(sender As Object, e As EventArgs) Handles SelectAllButton.Click
        ' Sets show on every entry directly on the object; no undo entry is recorded.
        For Index As Integer = 0 To Graphic.SectionOrdering.Count - 1
            Graphic.SectionOrdering(Index).ShowSection = True
        Next
        UpdateCanvas()
        UpdateDialog(False)
    End Sub

    Private Sub SectionsDataGridView_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles SectionsDataGridView.CellContentClick

    End Sub

    Private Sub UnselectAllButton_Click(sender As Object, e As EventArgs) Handles UnselectAllButton.Click
        For Index As Integer = 0 To Graphic.SectionOrdering.Count - 1
            Graphic.SectionOrdering(Index).ShowSection = False
        Next
        UpdateCanvas()
        UpdateDialog(False)
    End Sub
End Class
