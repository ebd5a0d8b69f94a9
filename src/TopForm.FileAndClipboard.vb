Partial Public Class TopForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Starts an empty document, records its first state in the undo buffer and marks it "Saved",
    ''' so a new document that has not been touched counts as unchanged.
    ''' </summary>
    Private Sub ShowNewForm(ByVal sender As Object, ByVal e As EventArgs) Handles NewMenu.Click, NewWindowMenu.Click, NewButton.Click
        CreateNewDocument()
        MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
        MyNewCurrentDocument.DocumentStatus = "Saved"
    End Sub

    ''' <summary>
    ''' The number in the title comes from a counter that goes up by one for each new document, so
    ''' the third document created is titled "Document 3". CreatingDocument is raised while the
    ''' child window is built and lowered at the end.
    ''' </summary>
    Public Sub CreateNewDocument()
        CreatingDocument = True
        Dim ChildForm As MyDocument = New MyDocument
        ChildForm.MdiParent = Me
        m_ChildFormNumber += 1
        ChildForm.Text = "Document " & m_ChildFormNumber
        ChildForm.Show()
        ' The new window becomes the current document, which every later call here works on. Its
        ' splitter positions are then set from the saved defaults.
        MyNewCurrentDocument = ChildForm
        MyNewCurrentDocument.WindowState = FormWindowState.Maximized
        MyNewCurrentDocument.SplitContainer1.SplitterDistance = AppSettings.Defaults.Splitter1Distace
        MyNewCurrentDocument.SplitContainer2.SplitterDistance = AppSettings.Defaults.Splitter2Distace
        CreatingDocument = False
    End Sub

    Private Sub OpenFile(ByVal sender As Object, ByVal e As EventArgs) Handles OpenMenuItem.Click, OpenToolStripMenuItem.Click
        Open()
    End Sub

    ''' <summary>
    ''' Returns True only when a file was picked and loaded. Cancelling the dialog or picking an
    ''' empty name returns False, and any exception is shown in a message box and also returns
    ''' False. The document window is created before the file is read, so it is still open if
    ''' reading fails.
    ''' </summary>
    Public Function Open() As Boolean
        Try
            Dim OpenFileDialog As OpenFileDialog = New OpenFileDialog
            OpenFileDialog.Title = "Open stich files"
            ' EngineeringMode adds the lettering and stitch pattern types to the filter. The
            ' filter index picked in the dialog is not read; the branch below depends only on the
            ' file name.
            If EngineeringMode Then
                OpenFileDialog.Filter = "Stich files (*.stich)|*.stich|Fill Pattern files (*.filpat)|*.filpat|Lettering files (*.ewlet)|*.ewlet|Stitch Pattern files (*.stipat)|*.stipat|Fill gradient files (*.filgrd)|*.filgrd"
            Else
                OpenFileDialog.Filter = "Stich files (*.stich)|*.stich|Fill Pattern files (*.filpat)|*.filpat|Fill gradient files (*.filgrd)|*.filgrd"
            End If
            OpenFileDialog.InitialDirectory = AppSettings.Defaults.CurrentDirectory
            If OpenFileDialog.ShowDialog = DialogResult.OK Then
                If OpenFileDialog.FileName <> "" Then
                    ' The folder of the chosen file is remembered as the start folder for the next
                    ' open or save dialog. For a/b/rose.stich this stores a/b.
                    AppSettings.Defaults.CurrentDirectory = My.Computer.FileSystem.GetDirectoryInfo(OpenFileDialog.FileName).Parent.FullName

                    CreateNewDocument()
                    ' Any full path containing ".stipat" takes this branch. All other picks are
                    ' read as a whole object list.
                    If InStr(OpenFileDialog.FileName, ".stipat") <> 0 Then
                        Using FS As New IO.FileStream(OpenFileDialog.FileName, IO.FileMode.Open, IO.FileAccess.Read)
                            Dim BF As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
                            BF.Binder = New DesignFileBinder
                            ' A stitch pattern file holds only a point list. A new object is made,
                            ' added to the list, and given the points as its path.
                            MyNewCurrentDocument.MyCanvasControl.CreateNewGraphObject()
                            MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Add(MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject)
                            MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.PathPoints = BF.Deserialize(FS)
                        End Using

                        ' Each point gets one "EndPoint" type and one NodeSnapsClass, so
                        ' PathPoints, PointTypes and NodeSnaps stay the same length.
                        For I As Integer = 0 To MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.PathPoints.Count - 1
                            MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.PointTypes.Add("EndPoint")
                            MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.NodeSnaps.Add(New NodeSnapsClass)
                        Next
                        MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.TypeOfStichLine = "AsDrawnSingle"
                    Else

                        Using FS As New IO.FileStream(OpenFileDialog.FileName, IO.FileMode.Open, IO.FileAccess.Read)
                            Dim BF As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
                            BF.Binder = New DesignFileBinder
                            ' The whole object list of the new document is replaced by the list
                            ' from the file.
                            MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects = BF.Deserialize(FS)
                        End Using

                        ' Fields that come back as Nothing get empty lists or "Auto", so later
                        ' code can use them without checking for Nothing.
                        For Each MyCurrentGraphicObject In MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects
                            If IsNothing(MyCurrentGraphicObject.SectionOrdering) Then
                                MyCurrentGraphicObject.SectionOrdering = New List(Of SectionOrderingClass)
                                MyCurrentGraphicObject.EditFillOrder = "Auto"
                            End If

                            If IsNothing(MyCurrentGraphicObject.ChildGraphic) Then
                                MyCurrentGraphicObject.ChildGraphic = New List(Of GraphicOject)
                            End If
                            ' Initialization reaches three levels: the object, its children and
                            ' their children. The same depth is used when pasting.
                            MyCurrentGraphicObject.InitializeComponents()

                            For Each ChildGraphicObject In MyCurrentGraphicObject.ChildGraphic
                                ChildGraphicObject.InitializeComponents()
                                For Each ChildChildGraphicObject In ChildGraphicObject.ChildGraphic
                                    ChildChildGraphicObject.InitializeComponents()
                                Next
                            Next
                            If IsNothing(MyCurrentGraphicObject.EditJumpStitches) Then
                                MyCurrentGraphicObject.EditJumpStitches = "Auto"
                            End If
                            If IsNothing(MyCurrentGraphicObject.JumpAnchorPoints) Then
                                MyCurrentGraphicObject.JumpAnchorPoints = New List(Of PointF)
                            End If

                            ' In a Fill object, any child that is not marked as a section start,
                            ' underlay, hole or added path is marked as a hole.
                            If MyCurrentGraphicObject.TypeOfStichLine = "Fill" Then
                                For Each GraphicObject In MyCurrentGraphicObject.ChildGraphic
                                    If Not GraphicObject.IsSectionStartPath And Not GraphicObject.IsUnderlay And Not GraphicObject.IsHole And Not GraphicObject.IsAdded Then
                                        GraphicObject.IsHole = True
                                    End If
                                Next
                            End If
                            If IsNothing(MyCurrentGraphicObject.TextSpacing) Then
                                MyCurrentGraphicObject.TextSpacing = New List(Of Integer)
                            End If
                            If IsNothing(MyCurrentGraphicObject.LetterIsNotStitched) Then
                                MyCurrentGraphicObject.LetterIsNotStitched = New List(Of Boolean)
                            End If

                            ' Children's NodeSnaps are repaired only when the parent's own list
                            ' was missing. A new list has zero entries, so the inner test holds
                            ' whenever there are points, and each path point gets one snap.
                            If IsNothing(MyCurrentGraphicObject.NodeSnaps) Then
                                MyCurrentGraphicObject.NodeSnaps = New List(Of NodeSnapsClass)
                                If MyCurrentGraphicObject.PathPoints.Count > MyCurrentGraphicObject.NodeSnaps.Count Then
                                    For I As Integer = 0 To MyCurrentGraphicObject.PathPoints.Count - 1
                                        MyCurrentGraphicObject.NodeSnaps.Add(New NodeSnapsClass)
                                    Next
                                End If
                                For Each ChildGraphicObject In MyCurrentGraphicObject.ChildGraphic
                                    If IsNothing(ChildGraphicObject.NodeSnaps) Then
                                        ChildGraphicObject.NodeSnaps = New List(Of NodeSnapsClass)
                                        If ChildGraphicObject.PathPoints.Count > ChildGraphicObject.NodeSnaps.Count Then
                                            For I As Integer = 0 To ChildGraphicObject.PathPoints.Count - 1
                                                ChildGraphicObject.NodeSnaps.Add(New NodeSnapsClass)
                                            Next
                                        End If
                                    End If
                                    For Each ChildChildGraphicObject In ChildGraphicObject.ChildGraphic
                                        If IsNothing(ChildChildGraphicObject.NodeSnaps) Then
                                            ChildChildGraphicObject.NodeSnaps = New List(Of NodeSnapsClass)
                                            If ChildChildGraphicObject.PathPoints.Count > ChildChildGraphicObject.NodeSnaps.Count Then
                                                For I As Integer = 0 To ChildChildGraphicObject.PathPoints.Count - 1
                                                    ChildChildGraphicObject.NodeSnaps.Add(New NodeSnapsClass)
                                                Next
                                            End If
                                        End If
                                    Next
                                Next
                            End If
                        Next
                    End If

                    ' The title becomes the full path. SaveCurrentDocument later checks the title
                    ' for a directory separator, so from now on Save writes straight to this file.
                    MyNewCurrentDocument.Text = OpenFileDialog.FileName
                    MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
                    MyNewCurrentDocument.MyCanvasControl.PaintMe()
                    MyNewCurrentDocument.DocumentStatus = "Saved"
                    SelectingItems()

                    Open = True
                    Exit Function
                End If
            End If
        Catch ex As Exception
            MessageBox.Show("Exception:" & ex.ToString, "Load error:")
        End Try
        Open = False
    End Function
    ''' <summary>
    ''' Reads a fill pattern file into a grid of Booleans. The grid size comes from the first
    ''' object's ProgWidth by ProgHeight, and every stitch object point of every object sets its
    ''' cell to True. CInt rounds, so the point (3.6, 2) sets cell (4, 2). A point outside the grid,
    ''' or a file with no objects, throws and returns False, with no message.
    ''' </summary>
    Public Function Open(ByVal FileName As String, ByRef FillPattern(,) As Boolean) As Boolean
        Open = False
        Try
            Dim MyGraphicObjects As List(Of GraphicOject)
            Using FS As New IO.FileStream(FileName, IO.FileMode.Open, IO.FileAccess.Read)
                Dim BF As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
                BF.Binder = New DesignFileBinder
                MyGraphicObjects = BF.Deserialize(FS)
            End Using

            Dim MyCurrentGraphicObject As GraphicOject
            MyCurrentGraphicObject = MyGraphicObjects(0)
            ReDim FillPattern(MyCurrentGraphicObject.ProgWidth - 1, MyCurrentGraphicObject.ProgHeight - 1)
            For I As Integer = 0 To MyGraphicObjects.Count - 1
                MyCurrentGraphicObject = MyGraphicObjects(I)
                MyCurrentGraphicObject.InitializeComponents()
                For J As Integer = 0 To MyCurrentGraphicObject.StichObjectPoints.Count - 1
                    FillPattern(CInt(MyCurrentGraphicObject.StichObjectPoints.Item(J).X), CInt(MyCurrentGraphicObject.StichObjectPoints.Item(J).Y)) = True
                Next
            Next

            Open = True
            Exit Function
        Catch ex As Exception
            Open = False
        End Try
    End Function
    ''' <summary>
    ''' Returns the first object of a fill gradient file as a serialized copy, separate from the
    ''' list that was read. The copy is made through the current document's canvas, so with no
    ''' document open the call returns False.
    ''' </summary>
    Public Function Open(ByVal FileName As String, ByRef FillGradient As GraphicOject) As Boolean
        Open = False
        Try
            Dim MyGraphicObjects As List(Of GraphicOject)
            Using FS As New IO.FileStream(FileName, IO.FileMode.Open, IO.FileAccess.Read)
                Dim BF As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
                BF.Binder = New DesignFileBinder
                MyGraphicObjects = BF.Deserialize(FS)
            End Using

            FillGradient = MyNewCurrentDocument.MyCanvasControl.CopyBySerialization(MyGraphicObjects(0))
            FillGradient.InitializeComponents()
            Open = True
            Exit Function
        Catch ex As Exception
            Open = False
        End Try
    End Function
    Private Sub SaveToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SaveToolStripMenuItem.Click, SaveToolMenuItem.Click
        SaveCurrentDocument()
    End Sub

    ''' <summary>
    ''' A title with a directory separator comes from an earlier open or save, so it is saved in
    ''' place. A title such as "Document 2" goes to the Save As dialog instead. Errors are
    ''' swallowed.
    ''' </summary>
    Public Sub SaveCurrentDocument()
        Try
            If InStr(MyNewCurrentDocument.Text, IO.Path.DirectorySeparatorChar) > 0 Then
                MyTopForm.Save(MyNewCurrentDocument.Text)
            Else
                MyTopForm.SaveAs()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub SaveAsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SaveAsToolStripMenuItem.Click
        SaveAs()
    End Sub

    ''' <summary>
    ''' Returns the result of Save, or False on cancel or error. The chosen extension does not
    ''' change the format: Save writes the same binary object list for every file type.
    ''' </summary>
    Public Function SaveAs() As Boolean
        Try
            Dim SaveAsDialog As SaveFileDialog = New SaveFileDialog
            SaveAsDialog.Title = "Save stich files"
            If EngineeringMode Then
                SaveAsDialog.Filter = "Stich files (*.stich)|*.stich|Fill Pattern files (*.filpat)|*.filpat|Lettering files (*.ewlet)|*.ewlet|Stitch Pattern files (*.stipat)|*.stipat|Fill gradient files (*.filgrd)|*.filgrd"
            Else
                SaveAsDialog.Filter = "Stich files (*.stich)|*.stich|Fill Pattern files (*.filpat)|*.filpat|Fill gradient files (*.filgrd)|*.filgrd"
            End If
            SaveAsDialog.InitialDirectory = AppSettings.Defaults.CurrentDirectory

            If SaveAsDialog.ShowDialog = DialogResult.OK Then
                If SaveAsDialog.FileName <> "" Then
                    AppSettings.Defaults.CurrentDirectory = My.Computer.FileSystem.GetDirectoryInfo(SaveAsDialog.FileName).Parent.FullName


                    Return Save(SaveAsDialog.FileName)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show("Exception:" & ex.ToString, "Save error:")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' FileMode.Create overwrites an existing file. After a successful write, the title and status
    ''' are updated so the next plain Save goes to this path. On failure a message is shown and
    ''' False is returned.
    ''' </summary>
    Public Function Save(ByVal FileName As String) As Boolean
        Save = False
        Try
            Dim BF As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
            Using FS As New IO.FileStream(FileName, IO.FileMode.Create, IO.FileAccess.Write)
                BF.Serialize(FS, MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects)
            End Using
            MyNewCurrentDocument.Text = FileName
            MyNewCurrentDocument.DocumentStatus = "Saved"
            Save = True
        Catch ex As Exception
            MessageBox.Show("Exception:" & ex.ToString, "Save error:")
        End Try
    End Function

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Moves the selected objects themselves, not copies, into the clipboard list. The loop walks
    ''' backward so that RemoveAt does not skip items, and Insert(0) keeps the clipboard in document
    ''' order. The clipboard is emptied even when nothing is selected. Errors are swallowed.
    ''' </summary>
    Private Sub CutToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CutMenu.Click
        Try
            SelectingItems()
            MyCutCopyPasteGraphic.Clear()
            For I As Integer = MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Count - 1 To 0 Step -1
                If MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Item(I).Selected = True Then
                    MyCutCopyPasteGraphic.Insert(0, MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Item(I))
                    MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.RemoveAt(I)
                    ' Resetting the offset makes the first paste after a cut land 20 units from
                    ' the original position.
                    PasteOffset = 0
                End If
            Next
            ' The removal is recorded so it can be undone.
            MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
        Catch ex As Exception
        End Try
    End Sub


    Private Sub CopyToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CopyMenu.Click
        CopyGraphics()
    End Sub

    ''' <summary>
    ''' A forward loop works here because nothing is removed. Originals are deselected, and the
    ''' clipboard holds serialized copies, so later edits to the originals do not change what gets
    ''' pasted.
    ''' </summary>
    Public Sub CopyGraphics()
        Try
            SelectingItems()
            MyCutCopyPasteGraphic.Clear()
            For I As Integer = 0 To MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Count - 1
                If MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Item(I).Selected = True Then
                    MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Item(I).Selected = False
                    MyCutCopyPasteGraphic.Add(MyNewCurrentDocument.MyCanvasControl.CopyBySerialization(MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Item(I)))
                    PasteOffset = 0
                End If
            Next
            ' Only the selection changed, so the objects are redrawn and the undo buffer is not
            ' updated.
            MyNewCurrentDocument.MyCanvasControl.RedrawJustObjects()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Paste copies the clipboard each time, so the same content can be pasted again and again.
    ''' </summary>
    Private Sub PasteToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PasteMenu.Click
        SelectingItems()
        ' The offset grows before each paste and is reset to 0 by cut or copy. Three pastes after
        ' a copy land at offsets 20, 40 and 60 on both axes.
        PasteOffset += 20
        Paste(PasteOffset, PasteOffset)
        MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
    End Sub


End Class
