' The property grid and the dialogs it opens, together with undo and the thumbnails.
Public Class PropertyGridUndoTests

    ' Runs Act on the dialog of type T once the program shows it modally.
    Private Shared Sub WhenOpen(Of T As Form)(Act As Action(Of T))
        Dim Poll As New Timer With {.Interval = 20}
        AddHandler Poll.Tick, Sub()
                                  Dim Dialog = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) f.Visible)
                                  If Dialog Is Nothing Then Exit Sub
                                  Poll.Dispose()
                                  Try
                                      Act(Dialog)
                                  Finally
                                      Dialog.Close()
                                  End Try
                              End Sub
        Poll.Start()
    End Sub

    ' A path drawn as the Line tool leaves it.
    Private Shared Function Draw(Canvas As CanvasControl, ParamArray Points() As PointF) As GraphicOject
        Canvas.CreateNewGraphObject()
        For Each P In Points
            Canvas.MyCurrentGraphObject.PathPoints.Add(P)
            Canvas.MyCurrentGraphObject.PointTypes.Add("EndPoint")
            Canvas.MyCurrentGraphObject.NodeSnaps.Add(New NodeSnapsClass)
        Next
        Canvas.CurrentMode = "Creating"
        StartUp.MyTopForm.DoneDrawingAddGraphicToList()
        Return Canvas.MyGraphicObjects.Last
    End Function

    ' The grid row Name of the selected object.
    Private Shared Function Row(Document As MyDocument, Name As String) As GridItem
        Dim Item = Document.PropertyGrid1.SelectedGridItem
        While Item.Parent IsNot Nothing : Item = Item.Parent : End While
        Return (From Category In Item.GridItems.Cast(Of GridItem)() From r In Category.GridItems.Cast(Of GridItem)() Where r.Label = Name Select r).Single()
    End Function

    <Fact>
    Public Sub UndoAndRedoShowTheRestoredObjectInTheGridAndThumbnails()
        Dim Document = NewDocument()
        Dim Canvas = Document.MyCanvasControl
        Draw(Canvas, New PointF(0, 0), New PointF(300, 100))
        Canvas.SelectItems(0)
        Canvas.UpdateUndoBuffer()
        Dim Thumbnail = Function() CType(Document.GraphicObjectThumbnailGrid.Rows(0).Cells(3).Value, Bitmap).Height
        Dim SingleHeight = Thumbnail()
        Dim Type = Row(Document, "Type")
        Type.PropertyDescriptor.SetValue(Document.PropertyGrid1.SelectedObject, "Satin")
        GetType(PropertyGrid).GetMethod("OnPropertyValueChanged", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Document.PropertyGrid1, {New PropertyValueChangedEventArgs(Type, "Single")})
        Assert.NotEqual(SingleHeight, Thumbnail())
        StartUp.MyTopForm.UndoMenu.PerformClick()
        Assert.Equal("Single", Row(Document, "Type").Value)
        Assert.Equal(SingleHeight, Thumbnail())
        StartUp.MyTopForm.RedoMenu.PerformClick()
        Assert.Equal("Satin", Row(Document, "Type").Value)
    End Sub

    <Fact>
    Public Sub EditingAFillsSectionOrderKeepsTheOtherObjectsThumbnails()
        Dim Document = NewDocument()
        Dim Canvas = Document.MyCanvasControl
        Draw(Canvas, New PointF(0, 0), New PointF(300, 100))
        Dim Fill = Draw(Canvas, New PointF(0, 200), New PointF(300, 200), New PointF(300, 400), New PointF(0, 400))
        Fill.Closed = True
        Fill.TypeOfStichLine = "Fill"
        Fill.Selected = True
        Canvas.UpdatePropertyGrid()
        Canvas.UpdateUndoBuffer()
        ' The Manual choice records an undo step, which renews the thumbnails while the dialog is open.
        WhenOpen(Of SectionSorting)(Sub(Dialog) Dialog.ManualRadioButton.PerformClick())
        Assert.Equal("Manual", Canvas.EditSectionOrder(Nothing, EventArgs.Empty))
        Assert.True(CType(Document.GraphicObjectThumbnailGrid.Rows(0).Cells(3).Value, Bitmap).Width > 1)
    End Sub
End Class
