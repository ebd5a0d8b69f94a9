' Shared set-up for the tests: one started program, as TopForm_Load leaves it after the welcome
' screen, with its settings and special folders in a temporary folder; and the helpers the tests
' share to drive it as a user does.
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Module TestHost
    Private Started As Boolean
    Public TempFolder As String

    Public Sub StartProgram()
        If Started Then Exit Sub
        TempFolder = Path.Combine(Path.GetTempPath(), "QuadaFenTests" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(TempFolder)
        StartUp.CommonApplicationDataFolderLocation = Path.Combine(TempFolder, "Defaults")
        StartUp.ApplicationDirectoryPath = Path.Combine(TempFolder, "App")
        For Each Folder In {"FillPatterns", "Lettering", "StitchPatterns"}
            Directory.CreateDirectory(Path.Combine(StartUp.ApplicationDirectoryPath, Folder))
        Next
        StartUp.MyTopForm = New TopForm
        StartUp.Main()
        Started = True
    End Sub

    ' A new document, as File › New opens it.
    Public Function NewDocument() As MyDocument
        StartProgram()
        StartUp.MyTopForm.CreateNewDocument()
        StartUp.MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
        StartUp.MyNewCurrentDocument.DocumentStatus = "Saved"
        Return StartUp.MyNewCurrentDocument
    End Function

    ' A new document's canvas, with Snap To Hoop off.
    Public Function NewCanvas() As CanvasControl
        Dim Canvas = NewDocument().MyCanvasControl
        StartUp.MyTopForm.SnapToHoopMenu.Checked = False
        Return Canvas
    End Function

    ' A path drawn as the Line tool leaves it: made by CreateNewGraphObject, ended with Enter.
    Public Function Draw(Canvas As CanvasControl, Type As String, Closed As Boolean, ParamArray Points() As PointF) As GraphicOject
        Canvas.CreateNewGraphObject()
        Canvas.MyCurrentGraphObject.TypeOfStichLine = Type
        For Each P In Points
            Canvas.MyCurrentGraphObject.PathPoints.Add(P)
            Canvas.MyCurrentGraphObject.PointTypes.Add("EndPoint")
            Canvas.MyCurrentGraphObject.NodeSnaps.Add(New NodeSnapsClass)
        Next
        Canvas.MyCurrentGraphObject.Closed = Closed
        Canvas.CurrentMode = "Creating"
        StartUp.MyTopForm.DoneDrawingAddGraphicToList()
        Return Canvas.MyGraphicObjects.Last
    End Function

    ' Raises one of the target's own events through its protected On… method, as the control does
    ' (MouseDown, KeyDown, PropertyValueChanged, CellClick, a timer's Tick).
    Public Sub Raise(Target As Object, EventName As String, Args As EventArgs)
        Target.GetType().GetMethod("On" & EventName, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Target, {Args})
    End Sub

    Public Sub Mouse(Canvas As Control, EventName As String, Button As MouseButtons, X As Integer, Y As Integer)
        Raise(Canvas, EventName, New MouseEventArgs(Button, 1, X, Y, 0))
    End Sub

    ' Left clicks at control points (X1, Y1, X2, Y2, ...): the mouse moves there, goes down and comes up.
    Public Sub Click(Canvas As Control, ParamArray XY() As Integer)
        For i = 0 To XY.Length - 1 Step 2
            Mouse(Canvas, "MouseMove", MouseButtons.None, XY(i), XY(i + 1))
            Mouse(Canvas, "MouseDown", MouseButtons.Left, XY(i), XY(i + 1))
            Mouse(Canvas, "MouseUp", MouseButtons.Left, XY(i), XY(i + 1))
        Next
    End Sub

    ' The button goes down at the first control point, moves through the others and comes up at the last.
    Public Sub Drag(Canvas As Control, Button As MouseButtons, ParamArray XY() As Integer)
        Mouse(Canvas, "MouseDown", Button, XY(0), XY(1))
        For i = 2 To XY.Length - 1 Step 2
            Mouse(Canvas, "MouseMove", Button, XY(i), XY(i + 1))
        Next
        Mouse(Canvas, "MouseUp", Button, XY(XY.Length - 2), XY(XY.Length - 1))
    End Sub

    ' A key pressed with the keys held before it (Shift, Insert, End), then let go.
    Public Sub Key(Canvas As Control, ParamArray Pressed() As Keys)
        For Each K In Pressed
            Raise(Canvas, "KeyDown", New KeyEventArgs(K))
        Next
        Raise(Canvas, "KeyUp", New KeyEventArgs(Pressed.Last))
    End Sub

    ' The design point under control point (X, Y).
    Public Function Design(Canvas As CanvasControl, X As Single, Y As Single) As PointF
        Return New PointF((X - Canvas.CanvasStartX) / Canvas.CurrentZoomValue, (Y - Canvas.CanvasStartY) / Canvas.CurrentZoomValue)
    End Function

    ' The points match to Digits decimals of a design unit.
    Public Sub AssertPoints(Expected As IEnumerable(Of PointF), Actual As IEnumerable(Of PointF), Optional Digits As Integer = 2)
        Assert.Equal(Expected.Count, Actual.Count)
        For i = 0 To Expected.Count - 1
            Assert.Equal(Expected(i).X, Actual(i).X, Digits)
            Assert.Equal(Expected(i).Y, Actual(i).Y, Digits)
        Next
    End Sub

    ' The selected object's property grid row of that name, in the current document.
    Public Function Row(Name As String) As GridItem
        Dim Item = StartUp.MyNewCurrentDocument.PropertyGrid1.SelectedGridItem
        While Item.Parent IsNot Nothing : Item = Item.Parent : End While
        Return (From Category In Item.GridItems.Cast(Of GridItem)() From r In Category.GridItems.Cast(Of GridItem)() Where r.Label = Name Select r).Single()
    End Function

    ' Sets the row's value and raises PropertyValueChanged, as the grid does when a value is entered.
    Public Sub Change(Item As GridItem, Value As Object)
        Dim Grid = StartUp.MyNewCurrentDocument.PropertyGrid1
        Dim Old = Item.Value
        Item.PropertyDescriptor.SetValue(Grid.SelectedObject, Value)
        Raise(Grid, "PropertyValueChanged", New PropertyValueChangedEventArgs(Item, Old))
    End Sub

    ' Runs Act on the dialog of type T once the program shows it (ShowDialog holds the test until
    ' the dialog closes), then closes it if ThenClose. A failing step closes it too, so that the
    ' asserts fail instead of the test hanging.
    Public Sub WhenOpen(Of T As Form)(Act As Action(Of T), Optional ThenClose As Boolean = False)
        Dim Poll As New Timer With {.Interval = 20}
        AddHandler Poll.Tick, Sub()
                                  Dim Dialog = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) f.Visible)
                                  If Dialog Is Nothing Then Exit Sub
                                  Poll.Dispose()
                                  Try
                                      Act(Dialog)
                                      If ThenClose Then Dialog.Close()
                                  Catch ex As Exception
                                      Dialog.Close()
                                  End Try
                              End Sub
        Poll.Start()
    End Sub
End Module
