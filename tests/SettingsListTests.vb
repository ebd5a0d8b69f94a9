Imports System.ComponentModel
Imports System.Drawing.Design

' The property grid of a document, driven through its rows as the grid commits them.
Public Class SettingsListTests

    ' A new document with one selected object of the given type and point count, shown in the grid.
    Private Function Selected(Type As String, Points As Integer) As GraphicOject
        Dim Canvas = NewDocument().MyCanvasControl
        Canvas.CreateNewGraphObject()
        Dim g = Canvas.MyCurrentGraphObject
        For i = 0 To Points - 1
            ' X steps by 100 and Y alternates between 0 and 100. Three points therefore give
            ' (0,0), (100,100), (200,0), which do not lie on one line.
            g.PathPoints.Add(New PointF(i * 100, (i Mod 2) * 100))
            g.PointTypes.Add("EndPoint")
        Next
        g.TypeOfStichLine = Type
        Canvas.MyGraphicObjects.Add(g)
        ' Index 0 assumes the new document holds no earlier objects.
        Canvas.SelectItems(0)
        Return g
    End Function

    ' Answers the next modal window (dialog or message box) with Result.
    Private Sub AnswerNextDialog(Result As DialogResult)
        ' The timer polls every 100 ms, and its Tick runs while the modal window's message loop is
        ' pumping. It must be started before the call that opens the window, because that call
        ' does not return until the window closes.
        Dim T As New Timer With {.Interval = 100}
        AddHandler T.Tick, Sub()
                               Dim Modal = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Modal)
                               If Modal Is Nothing Then Exit Sub
                               ' The timer is disposed at the first modal window found, so only
                               ' one window is answered. Setting DialogResult on a modal form
                               ' closes it and hands Result back to the code that opened it.
                               T.Dispose()
                               Modal.DialogResult = Result
                           End Sub
        T.Start()
    End Sub

    <Fact>
    Public Sub TypeSatinRebuildsTheStitches()
        Dim g = Selected("Single", 3)
        Change(Row("Type"), "Satin")
        Assert.Equal("Satin", g.TypeOfStichLine)
        ' The stitches are rebuilt during the change rather than left flagged for later, and two
        ' child objects are made.
        Assert.False(g.StichesNeedUpdate)
        Assert.Equal(2, g.ChildGraphic.Count)
    End Sub

    <Fact>
    Public Sub BrotherColorChangesTheColourAndTheSystemColorRow()
        Dim g = Selected("Single", 3)
        Change(Row("Brother Color"), Misc.ThreadColors(5).Description)
        Assert.Equal(5, g.ColorNumber)
        Assert.Equal(Misc.getColorFromIndex(5), g.Color)
        Assert.Equal(g.Color, Row("System Color").Value)
    End Sub

    <Fact>
    Public Sub AnOnClickRowStoresTheTextItsDialogReturns()
        Dim g = Selected("FillPattern", 3)
        Dim Item = Row("EditPoints")
        Dim Editor = DirectCast(Item.PropertyDescriptor.GetEditor(GetType(UITypeEditor)), UITypeEditor)
        ' The row's editor opens a modal dialog. AnswerNextDialog answers it with No before
        ' EditValue runs, and the value EditValue returns is then committed to the row.
        Assert.Equal(UITypeEditorEditStyle.Modal, Editor.GetEditStyle(DirectCast(Item, ITypeDescriptorContext)))
        AnswerNextDialog(DialogResult.No)
        Change(Item, Editor.EditValue(DirectCast(Item, ITypeDescriptorContext), DirectCast(Item, IServiceProvider), Item.Value))
        Assert.Equal("Manual", g.FillState)
    End Sub

    <Fact>
    Public Sub FillTakesTheDefaultPatternFromTheSharedFolder()
        Dim g = Selected("Single", 3)
        Change(Row("Type"), "Fill")
        Assert.Equal("Fill", g.TypeOfStichLine)
        Assert.Equal(StartUp.CommonApplicationDataFolderLocation & "\FillPatterns\DefaultFillPattern.filpat", g.Filename)
    End Sub

    <Fact>
    Public Sub ATwoPointObjectCannotBecomeAFill()
        Dim g = Selected("Single", 2)
        ' The OK answers the message that refuses the change, so the type stays Single.
        AnswerNextDialog(DialogResult.OK)
        Change(Row("Type"), "Fill")
        Assert.Equal("Single", g.TypeOfStichLine)
    End Sub

    <Fact>
    Public Sub TheLetteringSpacingRowReachesTextSpacingAuto()
        Dim g = Selected("Lettering", 3)
        Change(Row("SpacingAuto"), "Manual")
        Assert.Equal("Manual", g.TextSpacingAuto)
    End Sub

End Class
