' The property grid and the dialogs it opens, together with undo and the thumbnails.
Public Class PropertyGridUndoTests

    <Fact>
    Public Sub UndoAndRedoShowTheRestoredObjectInTheGridAndThumbnails()
        Dim Document = NewDocument()
        Dim Canvas = Document.MyCanvasControl
        Draw(Canvas, "Single", False, New PointF(0, 0), New PointF(300, 100))
        Canvas.SelectItems(0)
        ' The undo buffer is updated after selecting, so the Single state is recorded before the
        ' change and Undo has it to return to.
        Canvas.UpdateUndoBuffer()
        ' The lambda reads the bitmap in column 3 of row 0 afresh on each call, so it sees
        ' whatever thumbnail redrawing has put there.
        Dim Thumbnail = Function() CType(Document.GraphicObjectThumbnailGrid.Rows(0).Cells(3).Value, Bitmap).Height
        Dim SingleHeight = Thumbnail()
        Change(Row("Type"), "Satin")
        Assert.NotEqual(SingleHeight, Thumbnail())
        StartUp.MyTopForm.UndoMenu.PerformClick()
        Assert.Equal("Single", Row("Type").Value)
        Assert.Equal(SingleHeight, Thumbnail())
        StartUp.MyTopForm.RedoMenu.PerformClick()
        Assert.Equal("Satin", Row("Type").Value)
    End Sub

    <Fact>
    Public Sub EditingAFillsSectionOrderKeepsTheOtherObjectsThumbnails()
        Dim Document = NewDocument()
        Dim Canvas = Document.MyCanvasControl
        Draw(Canvas, "Single", False, New PointF(0, 0), New PointF(300, 100))
        Dim Fill = Draw(Canvas, "Single", False, New PointF(0, 200), New PointF(300, 200), New PointF(300, 400), New PointF(0, 400))
        Fill.Closed = True
        Fill.TypeOfStichLine = "Fill"
        Fill.Selected = True
        Canvas.UpdatePropertyGrid()
        Canvas.UpdateUndoBuffer()
        ' The Manual choice records an undo step, which renews the thumbnails while the dialog is open.
        WhenOpen(Of SectionSorting)(Sub(Dialog) Dialog.ManualRadioButton.PerformClick(), ThenClose:=True)
        ' Called with Nothing, EditSectionOrder returns the chosen mode. The first object's
        ' thumbnail in row 0 must still be a drawn bitmap, wider than one pixel.
        Assert.Equal("Manual", Canvas.EditSectionOrder(Nothing, EventArgs.Empty))
        Assert.True(CType(Document.GraphicObjectThumbnailGrid.Rows(0).Cells(3).Value, Bitmap).Width > 1)
    End Sub
End Class
