Imports System.Math
Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports SettingsList

Public Class MyDocument
    ''' <summary>
    ''' Checked when the form closes: any value other than "Saved" leads to a save prompt, unless
    ''' EditingLetter is True.
    ''' </summary>
    Public Property DocumentStatus As String = ""
    ''' <summary>
    ''' When True, closing the form skips the save prompt, whatever DocumentStatus holds.
    ''' </summary>
    Public EditingLetter As Boolean
    Private Sub Document_GotFocus(sender As Object, e As EventArgs) Handles Me.GotFocus
        ' Focus makes this form the document that StartUp.MyNewCurrentDocument points at, so code
        ' going through StartUp reaches this document's canvas. Several branches of the property
        ' handler below rely on that.
        StartUp.MyNewCurrentDocument = Me
    End Sub
    Private Sub MyDocument_MouseWheel(sender As Object, e As MouseEventArgs) Handles Me.MouseWheel
        ' Wheel movement over the form is not handled here. Its delta is passed to the top form,
        ' which does the scrolling or zooming.
        StartUp.MyTopForm.UpdateMouseWheel(e.Delta)
    End Sub
    Private Sub PropertyGrid1_MouseWheel(sender As Object, e As MouseEventArgs) Handles PropertyGrid1.MouseWheel
        ' Wheel movement over the property grid goes to the same top-form handler, so it behaves
        ' the same as wheel movement over the rest of the form.
        StartUp.MyTopForm.UpdateMouseWheel(e.Delta)
    End Sub
    Private Sub PropertyGrid1_PropertyValueChanged(s As Object, e As System.Windows.Forms.PropertyValueChangedEventArgs) Handles PropertyGrid1.PropertyValueChanged
        ' Applies the one grid row that changed to every selected graphic, in list order. The
        ' row's descriptor name picks the field to write, and most values are copied straight
        ' across. Any exception is caught and shown in a message box, so objects already handled
        ' keep the new value.
        Try
            ' Declared outside the loop, so it starts at 0 for the first selected object. If the
            ' chosen description matches no entry in Misc.ThreadColors, the color number becomes
            ' 0.
            Dim MyBrotherColorNumeber As Int32

            ' Grows by 0.001 for each selected object the "ID" case reaches, so objects given the
            ' same entered ID still get different values. Example: entering 5 for three objects
            ' with higher IDs gives 5.101, 5.102 and 5.103.
            Dim IDIncrement As Single = 0
            For Each g As GraphicOject In Me.MyCanvasControl.MyGraphicObjects
                If g.Selected = True Then
                    Select Case e.ChangedItem.PropertyDescriptor.Name
                        Case "Brother Color"
                            ' Scans the whole thread table without stopping early, so if two
                            ' entries share a description, the later index wins.
                            For MyI = 0 To Misc.ThreadColors.Count - 1
                                If e.ChangedItem.Value = Misc.ThreadColors(MyI).Description Then MyBrotherColorNumeber = MyI
                            Next
                            g.ColorNumber = MyBrotherColorNumeber
                            ' The color is derived from the index rather than taken from the grid,
                            ' so the number and the color stay in step.
                            g.Color = Misc.getColorFromIndex(g.ColorNumber)
                            PropertyGrid1.Item(1).Value = g.Color
                        Case "Length"
                            g.StichLength = e.ChangedItem.Value
                        Case "Type"
                            ' A satin graphic leaving satin loses all its child graphics except
                            ' one: a fresh copy of its first underlay child. Only the path points,
                            ' point types and stitch type are copied, so any other settings on the
                            ' old underlay are lost.
                            If g.TypeOfStichLine = "Satin" And e.ChangedItem.Value <> "Satin" Then
                                Dim KeptUnderlay As GraphicOject = Nothing
                                For Each UnderlayGraphic As GraphicOject In g.ChildGraphic
                                    If UnderlayGraphic.IsUnderlay Then
                                        KeptUnderlay = New GraphicOject
                                        KeptUnderlay.InitializeComponents()
                                        ' The copy goes through the current document's canvas,
                                        ' which is set to this form when it gains focus.
                                        ' Serializing the lists gives the kept underlay its own
                                        ' point lists rather than references shared with the child
                                        ' being cleared.
                                        KeptUnderlay.PathPoints = StartUp.MyNewCurrentDocument.MyCanvasControl.CopyBySerialization(UnderlayGraphic.PathPoints)
                                        KeptUnderlay.PointTypes = StartUp.MyNewCurrentDocument.MyCanvasControl.CopyBySerialization(UnderlayGraphic.PointTypes)
                                        KeptUnderlay.TypeOfStichLine = UnderlayGraphic.TypeOfStichLine
                                        KeptUnderlay.IsUnderlay = True
                                        Exit For
                                    End If
                                Next
                                g.ChildGraphic.Clear()
                                If Not IsNothing(KeptUnderlay) Then g.ChildGraphic.Add(KeptUnderlay)
                            End If
                            ' Leaving "Fill" works the same way: only a copy of the first underlay
                            ' child is kept. AddStitchesToLines is also turned off.
                            If g.TypeOfStichLine = "Fill" And e.ChangedItem.Value <> "Fill" Then
                                Dim KeptUnderlay As GraphicOject = Nothing
                                For Each UnderlayGraphic As GraphicOject In g.ChildGraphic
                                    If UnderlayGraphic.IsUnderlay Then
                                        KeptUnderlay = New GraphicOject
                                        KeptUnderlay.InitializeComponents()
                                        KeptUnderlay.PathPoints = StartUp.MyNewCurrentDocument.MyCanvasControl.CopyBySerialization(UnderlayGraphic.PathPoints)
                                        KeptUnderlay.PointTypes = StartUp.MyNewCurrentDocument.MyCanvasControl.CopyBySerialization(UnderlayGraphic.PointTypes)
                                        KeptUnderlay.TypeOfStichLine = UnderlayGraphic.TypeOfStichLine
                                        KeptUnderlay.IsUnderlay = True
                                        Exit For
                                    End If
                                Next
                                g.ChildGraphic.Clear()
                                If Not IsNothing(KeptUnderlay) Then g.ChildGraphic.Add(KeptUnderlay)
                                g.AddStitchesToLines = False
                            End If

                            ' Switching into "Fill" turns AddStitchesToLines on and points
                            ' Filename at the default fill pattern in the common application data
                            ' folder, so a new fill always has a pattern file.
                            If g.TypeOfStichLine <> "Fill" And e.ChangedItem.Value = "Fill" Then
                                g.AddStitchesToLines = True
                                g.Filename = StartUp.CommonApplicationDataFolderLocation & "\FillPatterns\DefaultFillPattern.filpat"
                            End If
                            ' Any type change drops manual satin editing. The new type is stored
                            ' only after the child clean-up above, because those tests compare the
                            ' old type with the new value.
                            g.SatinManual = False
                            g.TypeOfStichLine = e.ChangedItem.Value
                            ' With two points or fewer there is no area to fill. The user is told,
                            ' and the type falls back to "Single", while AddStitchesToLines and
                            ' Filename keep the values set just above.
                            If g.PathPoints.Count <= 2 And g.TypeOfStichLine = "Fill" Then 'can't create fill with two points
                                MsgBox("Cannot create a fill with a two point graphic.")
                                g.TypeOfStichLine = "Single"
                            End If
                        Case "LockAtStart"
                            g.LockAtStart = e.ChangedItem.Value
                        Case "LockAtEnd"
                            g.LockAtEnd = e.ChangedItem.Value
                        Case "ConstructionLine"
                            g.ConstructionLine = e.ChangedItem.Value
                        Case "AddStitchesToLines"
                            g.AddStitchesToLines = e.ChangedItem.Value
                        Case "Closed"
                            g.Closed = e.ChangedItem.Value
                        Case "Auto"
                            g.PatternAuto = e.ChangedItem.Value
                        Case "PatternScale"
                            g.PatternScale = e.ChangedItem.Value
                        Case "PatternNumber"
                            g.PatternCount = e.ChangedItem.Value
                        Case "PatternOffset"
                            g.PatternOffset = e.ChangedItem.Value
                        Case "CurveCloseness"
                            g.CurveCloseness = e.ChangedItem.Value
                        Case "SatinWidthInside"
                            g.SatinWidthInside = e.ChangedItem.Value
                        Case "SatinWidthOutside"
                            g.SatinWidthOutside = e.ChangedItem.Value
                        Case "SatinSpacing"
                            g.SatinSpacing = e.ChangedItem.Value
                        Case "EvenSpacing"
                            g.EvenSpacing = e.ChangedItem.Value
                        Case "Taper"
                            g.Taper = e.ChangedItem.Value
                        Case "FeatherInside"
                            g.FeatherInside = e.ChangedItem.Value
                        Case "FeatherOutside"
                            g.FeatherOutside = e.ChangedItem.Value
                        Case "Angle"
                            g.Angle = e.ChangedItem.Value
                        Case "Spacing"
                            g.Spacing = e.ChangedItem.Value
                        Case "SpacingMax"
                            g.SpacingMax = e.ChangedItem.Value
                        Case "FillFilename"
                            g.Filename = e.ChangedItem.Value
                        Case "GradientFilename"
                            g.GradientFilename = e.ChangedItem.Value
                        Case "PatternFilename"
                            g.StitchPatternFilename = e.ChangedItem.Value
                            ' The file name is stored before the file is opened. If the read
                            ' fails, the name stays changed while StichObjectPoints keeps its old
                            ' points, and the Catch block reports the error.
                            Using FileStreamObject As New FileStream(g.StitchPatternFilename, FileMode.Open, FileAccess.Read)
                                Dim deserializer As New BinaryFormatter
                                deserializer.Binder = New DesignFileBinder
                                ' The binder decides how type names in the stream map to types
                                ' while the stitch points are read back.
                                g.StichObjectPoints = deserializer.Deserialize(FileStreamObject)
                            End Using
                        Case "PatternIncX"
                            g.PatternIncX = e.ChangedItem.Value
                        Case "PatternIncY"
                            g.PatternIncY = e.ChangedItem.Value
                        Case "FillOffsetX"
                            g.FillOffsetX = e.ChangedItem.Value
                        Case "FillOffsetY"
                            g.FillOffsetY = e.ChangedItem.Value
                        Case "Width"
                            g.ProgWidth = e.ChangedItem.Value
                        Case "Height"
                            g.ProgHeight = e.ChangedItem.Value
                        Case "Offset"
                            g.ProgOffset = e.ChangedItem.Value
                        Case "Random"
                            g.ProgRandom = e.ChangedItem.Value
                        Case "EditPoints"
                            g.FillState = e.ChangedItem.Value
                        Case "Opacity"
                            g.Opacity = e.ChangedItem.Value
                        Case "Hide"
                            g.Hide = e.ChangedItem.Value
                        Case "Manual"
                            g.SatinManual = e.ChangedItem.Value
                        Case "SatinEditType"
                            g.SatinEditType = e.ChangedItem.Value
                        Case "SatinEdgeType"
                            g.Taper = e.ChangedItem.Value
                        Case "EditFillOrder"
                            g.EditFillOrder = e.ChangedItem.Value
                        Case "SoftFillEdge"
                            g.SoftFillEdge = e.ChangedItem.Value
                        Case "EditJumpStitches"
                            g.EditJumpStitches = e.ChangedItem.Value
                        Case "NumberOfCutters"
                            g.NumberOfCutters = e.ChangedItem.Value
                        Case "CutLineLength"
                            g.CutLineLength = e.ChangedItem.Value
                        Case "TabSize"
                            g.TabSize = e.ChangedItem.Value
                        Case "CutterSpacing"
                            g.CutterSpacing = e.ChangedItem.Value
                        ' A typed ID becomes a fractional value just below or above the entered
                        ' number. Example: entering 5 for an object whose ID is 8 gives 5 - 0.1 +
                        ' 0.001 = 4.901. Entering 5 for an object whose ID is 3 gives 5.101. The
                        ' list is re-sorted once after the loop.
                        Case "ID"
                            IDIncrement = IDIncrement + 0.001
                            If e.ChangedItem.Value < g.ID Then
                                g.ID = e.ChangedItem.Value - 0.1 + IDIncrement
                            Else
                                g.ID = e.ChangedItem.Value + 0.1 + IDIncrement
                            End If
                        Case "LetterID"
                            g.LetterID = e.ChangedItem.Value
                        Case "LetteringFilename"
                            g.LetteringFilename = e.ChangedItem.Value
                            ' The whole lettering file is read into this list before anything on
                            ' the graphic is touched.
                            Dim DeserializedGraphic1 As New List(Of GraphicOject)
                            Using FileStreamObject As New FileStream(g.LetteringFilename, FileMode.Open, FileAccess.Read)
                                Dim deserializer As New BinaryFormatter
                                deserializer.Binder = New DesignFileBinder
                                DeserializedGraphic1 = deserializer.Deserialize(FileStreamObject)
                            End Using
                            ' The letters are cleared only once the file is read, so a bad file keeps them.
                            g.ChildGraphic.Clear()
                            ' The first glyph whose LetterID is a single space decides whether the
                            ' lettering can be scaled. FitToLine and CanScaleLetters both take
                            ' that glyph's setting, and the scale is reset to 1. If the file has
                            ' no space glyph, those three settings stay as they were.
                            For Each NewGraphicObj As GraphicOject In DeserializedGraphic1
                                If NewGraphicObj.LetterID = " " Then
                                    If NewGraphicObj.CanScaleLetters Then
                                        g.FitToLine = True
                                        g.CanScaleLetters = True
                                        g.LetteringScale = 1
                                        Exit For
                                    Else
                                        g.FitToLine = False
                                        g.CanScaleLetters = False
                                        g.LetteringScale = 1
                                        Exit For
                                    End If
                                End If
                            Next
                            ' Each glyph is deep-copied through the canvas before it is added, so
                            ' the graphic does not share objects with the list just read.
                            For Each NewGraphicObj As GraphicOject In DeserializedGraphic1
                                g.ChildGraphic.Add(MyCanvasControl.CopyBySerialization(NewGraphicObj))
                            Next
                        Case "LetteringText"
                            ' The old text and a serialized copy of its spacing list are kept,
                            ' because TextSpacing is cleared before the new spacing is built from
                            ' them.
                            Dim OldText As String = g.LetteringText
                            Dim CopyOfTextSpacing As List(Of Int32) = StartUp.MyNewCurrentDocument.MyCanvasControl.CopyBySerialization(g.TextSpacing)
                            g.LetteringText = e.ChangedItem.Value
                            g.TextSpacing.Clear()
                            g.LetterIsNotStitched.Clear()
                            Dim NewSpacing As Int32
                            Dim LastFoundIndex As Int32 = 0
                            ' Each new character reuses the spacing of the same character in the
                            ' old text. The search starts just past the previous match, so matches
                            ' are found in order. Example: old "ABC" with spacings 10, 20, 30 and
                            ' new "AC" gives 10 then 30. New "BA" gives 20 for B, but A is
                            ' searched for only from index 2, so it gets the default
                            ' TextSpacingValue.
                            For MyI = 0 To g.LetteringText.Length - 1
                                NewSpacing = g.TextSpacingValue
                                For MyJ = LastFoundIndex To CopyOfTextSpacing.Count - 1
                                    If Mid(OldText, MyJ + 1, 1) = Mid(g.LetteringText, MyI + 1, 1) Then
                                        NewSpacing = CopyOfTextSpacing.Item(MyJ)
                                        LastFoundIndex = MyJ + 1
                                        Exit For
                                    End If
                                Next
                                g.TextSpacing.Add(NewSpacing)
                                ' Both per-letter lists are rebuilt together, one entry per
                                ' character, so they keep the same length as the text. Every
                                ' letter starts as stitched.
                                g.LetterIsNotStitched.Add(False)
                            Next

                        Case "LetteringScale"
                            g.LetteringScale = e.ChangedItem.Value
                        Case "FitToLine"
                            g.FitToLine = e.ChangedItem.Value
                        Case "SpacingAuto"
                            g.TextSpacingAuto = e.ChangedItem.Value
                        Case "TextStartOffset"
                            g.TextStartOffset = e.ChangedItem.Value
                        Case "TextEndOffset"
                            g.TextEndOffset = e.ChangedItem.Value
                        Case "LetteringSpacing"
                            g.TextSpacingValue = e.ChangedItem.Value
                            ' In "Auto" mode a new spacing value overwrites every per-letter
                            ' spacing. In any other mode only the default used for new letters
                            ' changes.
                            If g.TextSpacingAuto = "Auto" Then
                                For I = 0 To g.TextSpacing.Count - 1
                                    g.TextSpacing(I) = g.TextSpacingValue
                                Next
                            End If
                        Case "CanScaleLetters"
                            g.CanScaleLetters = e.ChangedItem.Value
                    End Select
                End If
            Next
            ' Sorting and refreshing the grid happen once, after every selected object has its new
            ' fractional ID, so the objects move as a group.
            If e.ChangedItem.PropertyDescriptor.Name = "ID" Then
                Me.MyCanvasControl.MyGraphicObjects.Sort()
                Me.MyCanvasControl.UpdatePropertyGrid()
            End If
            ' One undo step is recorded for the whole edit, however many objects were selected.
            Me.MyCanvasControl.UpdateUndoBuffer()
        Catch ex As Exception
            ' The row that could not be applied is reported, and what it changed is recorded as one
            ' step that Undo takes back.
            MsgBox(ex.Message)
            ' The undo step is recorded even on failure, because objects handled before the
            ' exception have already changed.
            Me.MyCanvasControl.UpdateUndoBuffer()
        End Try

    End Sub
    ''' <summary>
    ''' Moves the selection down the stitch order. Each selected object gets an ID above the index
    ''' of the last selected row. Example: with rows 2 and 3 selected, MyIndex is 3 and the IDs
    ''' become 5.101 and 5.102. The growing increment keeps the selected objects in their current
    ''' order.
    ''' </summary>
    Private Sub MoveDownInStitchOrderButton_Click(sender As Object, e As EventArgs) Handles MoveDownInStitchOrderButton.Click
        Dim IDIncrement As Single = 0
        Dim MyIndex As Int32
        For idx = 0 To Me.MyCanvasControl.MyGraphicObjects.Count - 1
            ' The loop runs to the end, so MyIndex ends as the last selected row.
            If Me.MyCanvasControl.MyGraphicObjects.Item(idx).Selected Then MyIndex = idx
        Next
        For idx = 0 To Me.MyCanvasControl.MyGraphicObjects.Count - 1
            If Me.MyCanvasControl.MyGraphicObjects.Item(idx).Selected Then
                IDIncrement = IDIncrement + 0.001
                Me.MyCanvasControl.MyGraphicObjects.Item(idx).ID = MyIndex + 2.1 + IDIncrement
            End If
        Next
        ' IDIncrement stays 0 when nothing is selected. In that case the list is not sorted and no
        ' undo step is recorded.
        If IDIncrement > 0 Then
            Me.MyCanvasControl.MyGraphicObjects.Sort()
            Me.MyCanvasControl.UpdateUndoBuffer()
            Me.MyCanvasControl.UpdatePropertyGrid()
            Me.MyCanvasControl.ScrollToGraphicCell()
        End If
    End Sub
    ''' <summary>
    ''' Moves the selection up the stitch order. Each selected object gets an ID just below the
    ''' index of the first selected row. Example: with rows 3 and 5 selected, both get IDs from 2.9,
    ''' namely 2.901 and 2.902, and keep their order relative to each other.
    ''' </summary>
    Private Sub MoveUpInStitchOrderButton_Click(sender As Object, e As EventArgs) Handles MoveUpInStitchOrderButton.Click
        Dim IDIncrement As Single = 0
        Dim MyIndex As Int32
        For idx = 0 To Me.MyCanvasControl.MyGraphicObjects.Count - 1
            ' Exit For stops at the first selected row, unlike the move-down handler, which keeps
            ' the last.
            If Me.MyCanvasControl.MyGraphicObjects.Item(idx).Selected Then
                MyIndex = idx
                Exit For
            End If
        Next
        For idx = 0 To Me.MyCanvasControl.MyGraphicObjects.Count - 1
            If Me.MyCanvasControl.MyGraphicObjects.Item(idx).Selected Then
                IDIncrement = IDIncrement + 0.001
                Me.MyCanvasControl.MyGraphicObjects.Item(idx).ID = MyIndex - 0.1 + IDIncrement
            End If
        Next
        ' As with moving down, an empty selection leaves the list and the undo buffer unchanged.
        If IDIncrement > 0 Then
            Me.MyCanvasControl.MyGraphicObjects.Sort()
            Me.MyCanvasControl.UpdateUndoBuffer()
            Me.MyCanvasControl.UpdatePropertyGrid()
            Me.MyCanvasControl.ScrollToGraphicCell()
        End If
    End Sub
    Private Sub MyDocument_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' The prompt appears only for documents not marked "Saved" that are not letter edits.
            ' Answering No simply lets the form close. Any error while saving is swallowed, so the
            ' close still completes.
            If Not DocumentStatus = "Saved" And Not EditingLetter = True Then
                Select Case MessageBox.Show("Do you want To save the changes To this stich file?", "", MessageBoxButtons.YesNo)
                    Case vbYes
                        ' A title containing a directory separator is treated as the file's path
                        ' and saved in place. Any other title has no file yet, so Save As is used.
                        If InStr(Me.Text, IO.Path.DirectorySeparatorChar) > 0 Then
                            StartUp.MyTopForm.Save(Me.Text)
                        Else
                            StartUp.MyTopForm.SaveAs()
                        End If
                    Case vbNo
                End Select
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Column 0 toggles selection and column 1 toggles visibility of the clicked row. Column 3 acts
    ''' according to the canvas's current mode. Every exception is ignored, so a click that cannot
    ''' be applied does nothing visible.
    ''' </summary>
    Private Sub GraphicObjectThumbnailGrid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles GraphicObjectThumbnailGrid.CellContentClick
        Try
            Select Case e.ColumnIndex
                Case 0
                    If Me.MyCanvasControl.MyGraphicObjects(e.RowIndex).Selected Then
                        Me.MyCanvasControl.MyGraphicObjects(e.RowIndex).Selected = False
                        ' The object's flag is set here, and the canvas is then called with the
                        ' row so it can apply its own selection handling before the redraw.
                        Me.MyCanvasControl.UnSelectItems(e.RowIndex)
                    Else
                        Me.MyCanvasControl.MyGraphicObjects(e.RowIndex).Selected = True
                        Me.MyCanvasControl.SelectItems(e.RowIndex)
                    End If
                    Me.MyCanvasControl.RedrawJustObjects()
                Case 1
                    If Me.MyCanvasControl.MyGraphicObjects(e.RowIndex).Hide Then
                        Me.MyCanvasControl.MyGraphicObjects(e.RowIndex).Hide = False
                        Me.MyCanvasControl.UnHideItems(e.RowIndex)
                    Else
                        Me.MyCanvasControl.MyGraphicObjects(e.RowIndex).Hide = True
                        Me.MyCanvasControl.HideItems(e.RowIndex)
                    End If
                    Me.MyCanvasControl.RedrawJustObjects()
                Case 3
                    ' Modes that need two clicks use MultiStepIndex as their step counter. The
                    ' first click stores its row, and the second click acts on both rows.
                    Select Case Me.MyCanvasControl.CurrentMode
                        Case "ReversePointOrder"
                            Me.MyCanvasControl.ReversePointOrder(e.RowIndex)
                        Case "ReverseInsideOutside"
                            Me.MyCanvasControl.ReverseInsideOutsideOrder(e.RowIndex)
                        Case "JoinCurves"
                            ' Step 0 remembers the first curve and moves to step 1. Step 1 stores
                            ' the second curve and joins it with the first, while the status bar
                            ' goes back to the first instruction.
                            Select Case Me.MyCanvasControl.MultiStepIndex
                                Case 0
                                    StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.JoinCurvesStep2
                                    Me.MyCanvasControl.MultiStepParentCurve1 = e.RowIndex
                                    Me.MyCanvasControl.MultiStepIndex = 1
                                Case 1
                                    StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.JoinCurvesStep1
                                    Me.MyCanvasControl.MultiStepParentCurve2 = e.RowIndex
                                    Me.MyCanvasControl.JoinTheseTwoCurves(Me.MyCanvasControl.MultiStepParentCurve1, Me.MyCanvasControl.MultiStepParentCurve2)
                            End Select
                        Case "AddUnderlay"
                            ' The clicked row is read before the step is checked, so both steps
                            ' run the same underlay and construction-line checks on the row that
                            ' was clicked.
                            Dim g As GraphicOject = Me.MyCanvasControl.MyGraphicObjects(e.RowIndex)
                            Select Case Me.MyCanvasControl.MultiStepIndex
                                Case 0
                                    ' A graphic that already has an underlay child is refused with
                                    ' a message. A construction line is refused silently. In both
                                    ' cases the step counter does not move.
                                    For Each ChildGraphicOBJ As GraphicOject In g.ChildGraphic
                                        If ChildGraphicOBJ.IsUnderlay Then
                                            MsgBox("This graphic already has an underlay.")
                                            Exit Sub
                                        End If
                                    Next
                                    If g.ConstructionLine Then Exit Sub
                                    StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.AddUnderlayStep2
                                    ' Step 0 stores the graphic's handle, its row and its group
                                    ' GUID for the second click.
                                    Me.MyCanvasControl.MultiStepHandle1 = g.OverThisHandle
                                    Me.MyCanvasControl.MultiStepParentCurve1 = e.RowIndex
                                    Me.MyCanvasControl.MultiStepIndex = 1
                                    Me.MyCanvasControl.MultiStepGroupGUID = g.GroupGUID
                                Case 1
                                    For Each ChildGraphicOBJ As GraphicOject In g.ChildGraphic
                                        If ChildGraphicOBJ.IsUnderlay Then
                                            MsgBox("This graphic already has an underlay.")
                                            Exit Sub
                                        End If
                                    Next
                                    If g.ConstructionLine Then Exit Sub
                                    StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.AddUnderlayStep1
                                    Me.MyCanvasControl.MultiStepHandle2 = g.OverThisHandle
                                    Me.MyCanvasControl.MultiStepParentCurve2 = e.RowIndex
                                    ' Resets the counter to 0 straight away, so the next click
                                    ' starts a new underlay even if the steps that follow throw.
                                    Me.MyCanvasControl.MultiStepIndex = 0
                                    Me.MyCanvasControl.MultiStepGroupGUID = g.GroupGUID

                                    Dim NewChildGraphicObject As New GraphicOject
                                    NewChildGraphicObject.InitializeComponents()
                                    NewChildGraphicObject.SetToDefaults()
                                    ' The second graphic becomes an underlay child of the first.
                                    ' Its path and point types are copied by serialization, its
                                    ' stitch type and length are kept, and it takes the parent's
                                    ' color. The second graphic's own row is then removed from the
                                    ' list.
                                    With Me.MyCanvasControl.MyGraphicObjects(Me.MyCanvasControl.MultiStepParentCurve1)
                                        .ChildGraphic.Add(NewChildGraphicObject)
                                        With .ChildGraphic.Last
                                            .InitializeComponents()
                                            .SetToDefaults()
                                            .PathPoints = Me.MyCanvasControl.CopyBySerialization(g.PathPoints)
                                            .PointTypes = Me.MyCanvasControl.CopyBySerialization(g.PointTypes)
                                            .ColorNumber = Me.MyCanvasControl.MyGraphicObjects(Me.MyCanvasControl.MultiStepParentCurve1).ColorNumber
                                            .TypeOfStichLine = g.TypeOfStichLine
                                            .StichLength = g.StichLength
                                            .IsAdded = False
                                            .IsHole = False
                                            .IsSectionStartPath = False
                                            .IsUnderlay = True
                                        End With
                                        ' The stored parent row is not adjusted for this removal.
                                        ' Only the stored index was used above, so the removal
                                        ' happens after the new child is attached.
                                        Me.MyCanvasControl.MyGraphicObjects.RemoveAt(e.RowIndex)
                                        Me.MyCanvasControl.UpdateUndoBuffer()
                                        Me.MyCanvasControl.RedrawJustObjects()
                                    End With
                            End Select
                    End Select
            End Select
        Catch ex As Exception
        End Try
    End Sub

    Private Sub GraphicObjectThumbnailGrid_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles GraphicObjectThumbnailGrid.ColumnHeaderMouseClick
        ' Header clicks act on every object, and the first object's state decides which way. An
        ' empty list is left alone, because that state is read from index 0.
        If Me.MyCanvasControl.MyGraphicObjects.Count = 0 Then Exit Sub
        Select Case e.ColumnIndex
            Case 0
                Dim NewSetting As Boolean = False
                ' If the first object is selected, everything is deselected. Otherwise everything
                ' is selected. PathNeedsUpdate is set as well, so each outline is rebuilt for its
                ' new selection state.
                If Me.MyCanvasControl.MyGraphicObjects(0).Selected Then
                    NewSetting = False
                Else
                    NewSetting = True
                End If
                For Each obj As GraphicOject In Me.MyCanvasControl.MyGraphicObjects
                    obj.Selected = NewSetting
                    obj.PathNeedsUpdate = True
                    ' Members of a group are given the same setting. Every object in the list is
                    ' also set by the outer loop.
                    If obj.GroupGUID <> Nothing Then
                        For Each o1 As GraphicOject In Me.MyCanvasControl.MyGraphicObjects
                            If o1.GroupGUID = obj.GroupGUID Then
                                o1.Selected = NewSetting
                                o1.PathNeedsUpdate = True
                            End If
                        Next
                    End If
                Next
                Me.MyCanvasControl.RedrawJustObjects()
            Case 1
                ' Visibility flips the same way: if the first object is hidden, all are shown,
                ' otherwise all are hidden.
                If Me.MyCanvasControl.MyGraphicObjects(0).Hide = True Then
                    For Each obj As GraphicOject In Me.MyCanvasControl.MyGraphicObjects
                        obj.Hide = False
                    Next
                Else
                    For Each obj As GraphicOject In Me.MyCanvasControl.MyGraphicObjects
                        obj.Hide = True
                    Next
                End If
                Me.MyCanvasControl.RedrawJustObjects()
        End Select
    End Sub

    Private Sub SplitContainer1_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles SplitContainer1.SplitterMoved
        ' Splitter moves while the document is still being created are not stored. Only later
        ' moves reach the application defaults.
        If StartUp.MyTopForm.CreatingDocument = False Then StartUp.AppSettings.Defaults.Splitter1Distace = SplitContainer1.SplitterDistance
    End Sub

    Private Sub SplitContainer2_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles SplitContainer2.SplitterMoved
        ' The second splitter's position is stored the same way and follows the same rule about
        ' document creation.
        If StartUp.MyTopForm.CreatingDocument = False Then StartUp.AppSettings.Defaults.Splitter2Distace = SplitContainer2.SplitterDistance
    End Sub

End Class
