' The file jobs (DST export, PES and SVG import, .stich, .stipat, installing pattern files).
Imports System.ComponentModel
Imports System.Reflection

Public Class FileMenuTests

    ' Answers the modal dialogs the program opens while Action runs (Mono's dialog forms): each file
    ' or folder dialog gets the next of Answers and OK; each message box is closed, its text kept.
    Private Function AnswerDialogs(Action As Action, ParamArray Answers() As String) As List(Of String)
        ' Messages collects the text of each message box met. Queue hands out Answers in order,
        ' one for each file or folder dialog, so Answers must be listed in the order the dialogs
        ' open; a dialog met after the last answer makes Dequeue throw inside the timer handler.
        Dim Messages As New List(Of String), Queue As New Queue(Of String)(Answers)
        ' A WinForms Timer ticks through the UI thread's message loop, and that loop keeps running
        ' inside a modal dialog's ShowDialog, so the handler reaches each dialog while Action is
        ' still blocked on it.
        Dim Tick As New Timer With {.Interval = 200}
        AddHandler Tick.Tick, Sub()
                                  ' ToList takes a snapshot of the open modal forms, because
                                  ' accepting one closes it and changes Application.OpenForms
                                  ' during the loop.
                                  For Each Dialog In Application.OpenForms.Cast(Of Form).Where(Function(F) F.Modal).ToList
                                      ' Reads a private instance field of the dialog form by name
                                      ' through reflection. The null-conditional gives Nothing
                                      ' when the form type has no such field, so one lambda serves
                                      ' message boxes, folder dialogs and file dialogs.
                                      Dim Field = Function(Name As String) Dialog.GetType.GetField(Name, BindingFlags.NonPublic Or BindingFlags.Instance)?.GetValue(Dialog)
                                      ' A form holding a msgbox_text field is treated as a message
                                      ' box, and its text is kept for the test to assert on.
                                      If Field("msgbox_text") IsNot Nothing Then Messages.Add(Field("msgbox_text"))
                                      ' For a folder dialog, the answer is set directly on the
                                      ' owning FolderBrowserDialog, so it comes back as
                                      ' SelectedPath once OK is clicked.
                                      If TypeOf Field("owner") Is FolderBrowserDialog Then CType(Field("owner"), FolderBrowserDialog).SelectedPath = Queue.Dequeue
                                      ' For a file dialog, the answer is typed into the form's
                                      ' second combo box, and the OK click below then accepts that
                                      ' name.
                                      If TypeOf Field("owner") Is FileDialog Then Dialog.Controls.OfType(Of ComboBox)()(1).Text = Queue.Dequeue
                                      ' Every modal form is then accepted, which closes message
                                      ' boxes and confirms the answered file and folder dialogs.
                                      CType(Dialog.AcceptButton, Button).PerformClick()
                                  Next
                              End Sub
        ' The timer starts before Action so that the dialogs Action opens are handled. Finally
        ' stops it even when Action throws, so the handler does not outlive this call.
        Tick.Start()
        Try
            Action()
        Finally
            Tick.Stop()
        End Try
        Return Messages
    End Function

    ' An as-drawn stitch object with its stitches current, as PasteStitches and PES import make them.
    Private Function AddStitchObject(Doc As MyDocument, ColorNumber As Integer, ParamArray Points() As PointF) As GraphicOject
        Dim G As New GraphicOject
        G.InitializeComponents()
        G.SetToDefaults()
        G.TypeOfStichLine = "AsDrawnSingle"
        ' PathPoints and StichLinePoints are two separate lists built from the same array, so the
        ' object's stitches already match its path with no redraw.
        G.PathPoints = Points.ToList
        G.StichLinePoints = Points.ToList
        ' One point type and one node snap per path point keep the three lists the same length, as
        ' the import test requires of imported objects.
        For Each P In Points
            G.PointTypes.Add("EndPoint")
            G.NodeSnaps.Add(New NodeSnapsClass)
        Next
        G.ColorNumber = ColorNumber
        ' Color is looked up from the index so that ColorNumber and Color agree, which the
        ' saved-design comparison relies on.
        G.Color = Misc.getColorFromIndex(ColorNumber)
        Doc.MyCanvasControl.MyGraphicObjects.Add(G)
        Return G
    End Function

    Private Function NewFile(Extension As String, Optional Content As String = "") As String
        StartProgram()
        Dim FileName = Path.Combine(TempFolder, Guid.NewGuid.ToString("N") & Extension)
        ' With no Content the file is not created, so Save, export and paste must create it
        ' themselves.
        If Content <> "" Then File.WriteAllText(FileName, Content)
        Return FileName
    End Function

    <Fact>
    Public Sub ExportDSTWritesHeaderStitchesJumpsColourChangesAndEnd()
        Dim Doc = NewDocument()
        ' Design Y is flipped in the file: this object's (10, 10), (40, 10), (40, -30) are read
        ' back below as (10, -10), (40, -10), (40, 30).
        AddStitchObject(Doc, 1, New PointF(10, 10), New PointF(40, 10), New PointF(40, -30))
        ' This construction line's point at (900, 900) shows up in none of the header extents, so
        ' construction lines are left out of the export.
        AddStitchObject(Doc, 1, New PointF(0, 0), New PointF(900, 900)).ConstructionLine = True
        ' The jump anchor at (200, 100) lies on the move to this colour's first stitch; the
        ' read-back below expects no stitch there, so the move is made only of jumps.
        AddStitchObject(Doc, 5, New PointF(400, 200), New PointF(420, 200)).JumpAnchorPoints.Add(New PointF(200, 100))
        Dim FileName = NewFile(".dst")
        StartUp.MyTopForm.ExportDSTFile(Doc.MyCanvasControl.MyGraphicObjects, FileName)

        Dim Bytes = File.ReadAllBytes(FileName)
        Dim Header = System.Text.Encoding.ASCII.GetString(Bytes, 0, 512)
        ' ST counts all 12 records: 5 stitches, 5 jumps, 1 stop and the end. -X is 0 because the
        ' extents take in the start at the origin, which lies left of the first stitch at X 10. AX
        ' and AY give the final position, (420, -200).
        For Each Field In {"ST:     12", "CO:  1", "+X:  420", "-X:    0", "+Y:   30", "-Y:  200", "AX:+  420", "AY:-  200", "PD:******"}
            Assert.Contains(Field & vbCr, Header)
        Next
        ' Ten characters after "PD:", just past the nine asterisks, comes 0x1A, which ends the
        ' header text.
        Assert.Equal(Chr(&H1A), Header(Header.IndexOf("PD:") + 10))
        ' The 512-byte header is followed by exactly twelve 3-byte records.
        Assert.Equal(512 + 12 * 3, Bytes.Length)
        ' Read back as the DST format describes the bits: X +1 -1 +9 -9 in byte 0 bits 0-3, +3 -3 +27
        ' -27 in byte 1 bits 0-3, +81 -81 in byte 2 bits 2-3; Y +1 -1 +9 -9 in byte 0 bits 7-4, +3 -3
        ' +27 -27 in byte 1 bits 7-4, +81 -81 in byte 2 bits 5-4; byte 2 bit 7 jump, bit 6 stop.
        Dim Bit = Function(B As Byte, N As Integer) CInt((B >> N) And 1)
        Dim X, Y, Jumps, Stops As Integer, Stitches As New List(Of Point)
        ' R stops at the second-to-last record, because the last record is the end marker, which
        ' is checked on its own below.
        For R = 512 To Bytes.Length - 6 Step 3
            Dim B0 = Bytes(R), B1 = Bytes(R + 1), B2 = Bytes(R + 2)
            ' Every record has both low bits of its third byte set.
            Assert.Equal(3, B2 And 3)
            ' 0xC3 sets the jump and stop bits with no motion bits; this is the colour change, so
            ' it is counted and moves nothing.
            If B2 = &HC3 Then Stops += 1 : Continue For
            ' X is a balanced sum of powers of three. For example, a move of +40 is 27 + 9 + 3 +
            ' 1, and one record can move at most 121 per axis, which is why the long run to the
            ' second colour takes several jumps.
            X += Bit(B0, 0) - Bit(B0, 1) + 9 * (Bit(B0, 2) - Bit(B0, 3)) + 3 * (Bit(B1, 0) - Bit(B1, 1)) + 27 * (Bit(B1, 2) - Bit(B1, 3)) + 81 * (Bit(B2, 2) - Bit(B2, 3))
            Y += Bit(B0, 7) - Bit(B0, 6) + 9 * (Bit(B0, 5) - Bit(B0, 4)) + 3 * (Bit(B1, 7) - Bit(B1, 6)) + 27 * (Bit(B1, 5) - Bit(B1, 4)) + 81 * (Bit(B2, 5) - Bit(B2, 4))
            ' A jump still moves the running position but adds no stitch, so later stitches are
            ' placed from the position the jump reached.
            If Bit(B2, 7) = 1 Then Jumps += 1 Else Stitches.Add(New Point(X, Y))
        Next
        Assert.Equal({0, 0, &HF3}, Bytes.Skip(Bytes.Length - 3).Select(Function(B) CInt(B)))
        ' The single stop is the colour change from colour 1 to colour 5.
        Assert.Equal(1, Stops)
        Assert.Equal(5, Jumps)
        Assert.Equal({New Point(10, -10), New Point(40, -10), New Point(40, 30), New Point(400, -200), New Point(420, -200)}, Stitches)
    End Sub

    <Fact>
    Public Sub ExportDSTMenuWithNoValidKeyShowsTheLicenceMessage()
        NewDocument()
        Dim Mode = Security.LicenseMode
        ' The licence mode is forced for the menu click, and the saved value is put back
        ' afterwards.
        Security.LicenseMode = CInt(LicenseModes.PurchasedUnlicenced)
        ' No answers are queued, so the test expects only a message box, and its text must name
        ' the missing licence.
        Dim Messages = AnswerDialogs(Sub() StartUp.MyTopForm.ExportDSTFileMenuItem.PerformClick())
        Security.LicenseMode = Mode
        Assert.Contains("not licensed", Messages.Single)
    End Sub

    <Fact>
    Public Sub ImportPESAddsOneStitchObjectPerColourBlock()
        Dim Doc = NewDocument()
        ' The undo count is taken before the import, so the test can check that the whole import
        ' adds exactly one undo step.
        Dim UndoSteps = Doc.MyCanvasControl.MyUndoBuffer.Count
        ' PES: "#PES0001", the PEC offset at 8. PEC: label, colour count less one at 48, colour
        ' indices from 49, the stitch stream at 532 (7-bit moves, 12-bit moves with bit 7 set and a
        ' jump flag, FE B0 colour change, FF end).
        Dim Pec(531) As Byte
        ' The label is "LA:" and a name padded with spaces to 20 characters, ended by a carriage
        ' return.
        System.Text.Encoding.ASCII.GetBytes("LA:test" & Space(13) & vbCr).CopyTo(Pec, 0)
        ' Byte 48 holds the colour count less one, so 1 means two colours; their indices, 5 and
        ' 13, follow at 49 and 50.
        Pec(48) = 1 : Pec(49) = 5 : Pec(50) = 13
        ' The stream holds two colour blocks split by the FE B0 colour change and ends at FF. The
        ' assertions below give the positions it should decode to.
        Dim Stream As Byte() = {&HA, &H14, &H90, &HC8, &H7D, &HFE, &HB0, 2, &H8E, &HD4, 5, 0, &H40, &HFF, 0}
        Dim FileName = NewFile(".pes")
        ' The offset is written as a 4-byte little-endian integer, so the PEC block starts at 8 +
        ' 4 + 8 = 20, right after the eight zero bytes.
        File.WriteAllBytes(FileName, System.Text.Encoding.ASCII.GetBytes("#PES0001").Concat(BitConverter.GetBytes(20)).Concat(New Byte(7) {}).Concat(Pec).Concat(Stream).ToArray)
        AnswerDialogs(Sub() StartUp.MyTopForm.ImportPESfileMenuItem.PerformClick(), FileName)

        Dim Objects = Doc.MyCanvasControl.MyGraphicObjects
        ' Each colour block becomes its own stitch object.
        Assert.Equal(2, Objects.Count)
        Assert.Equal({New PointF(10, 20), New PointF(210, 17)}, Objects(0).PathPoints)
        Assert.Equal({New PointF(-90, 22), New PointF(-90, -42)}, Objects(1).PathPoints)
        Assert.Equal({5, 13}, Objects.Select(Function(G) G.ColorNumber))
        Assert.Equal(Misc.getColorFromIndex(13), Objects(1).Color)
        Assert.All(Objects, Sub(G) Assert.Equal("AsDrawnSingle", G.TypeOfStichLine))
        Assert.All(Objects, Sub(G) Assert.Equal({2, 2}, {G.PointTypes.Count, G.NodeSnaps.Count}))
        Assert.Equal(UndoSteps + 1, Doc.MyCanvasControl.MyUndoBuffer.Count)
    End Sub

    <Fact>
    Public Sub ImportSVGMakesALineACubicCurveAndAClosedPath()
        Dim Doc = NewDocument()
        ' Three paths are given: an absolute line, a cubic inside a group, and relative lines
        ' closed with z.
        Dim FileName = NewFile(".svg", "<svg xmlns=""http://www.w3.org/2000/svg""><path d=""M10,10 L100,10""/>" &
                               "<g><path d=""M0 0 C10 20 30 40 50 50""/></g><path d=""M0,0 l50,0 0,50z""/></svg>")
        AnswerDialogs(Sub() StartUp.MyTopForm.ImportSVGFileToolStripMenuItem.PerformClick(), FileName)

        Dim Objects = Doc.MyCanvasControl.MyGraphicObjects
        Assert.Equal(3, Objects.Count)
        Assert.Equal({New PointF(10, 10), New PointF(100, 10)}, Objects(0).PathPoints)
        Assert.Equal({"EndPoint", "ControlPoint", "ControlPoint", "EndPoint"}, Objects(1).PointTypes)
        ' Relative l 50,0 then 0,50 from (0, 0) give (50, 0) and (50, 50); z sets Closed without
        ' repeating the start point.
        Assert.Equal({New PointF(0, 0), New PointF(50, 0), New PointF(50, 50)}, Objects(2).PathPoints)
        Assert.True(Objects(2).Closed)
        Assert.False(Objects(0).Closed)
    End Sub

    <Fact>
    Public Sub ImportSVGMakesSAndSSegmentsWithReflectedControlPoints()
        Dim Doc = NewDocument()
        ' S reflects the previous second control point about the current point: (380, 250) about
        ' (400, 300) gives (420, 350). In the relative path, the pairs after the first s continue
        ' that command, so (780, 140) reflected about (800, 100) gives (820, 60).
        Dim FileName = NewFile(".svg", "<svg><path d=""M300 300 C 320 250 380 250 400 300 S 480 350 500 300 S 580 250 600 300""/>" &
                               "<path d=""M 600,100 c 20,-40 80,-40 100,0 s 80,40 100,0 80,-40 100,0""/></svg>")
        AnswerDialogs(Sub() StartUp.MyTopForm.ImportSVGFileToolStripMenuItem.PerformClick(), FileName)

        Dim Objects = Doc.MyCanvasControl.MyGraphicObjects
        For Each G In Objects
            Assert.Equal({"EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint"}, G.PointTypes)
        Next
        AssertPoints({New PointF(300, 300), New PointF(320, 250), New PointF(380, 250), New PointF(400, 300), New PointF(420, 350),
                      New PointF(480, 350), New PointF(500, 300), New PointF(520, 250), New PointF(580, 250), New PointF(600, 300)}, Objects(0).PathPoints)
        AssertPoints({New PointF(600, 100), New PointF(620, 60), New PointF(680, 60), New PointF(700, 100), New PointF(720, 140),
                      New PointF(780, 140), New PointF(800, 100), New PointF(820, 60), New PointF(880, 60), New PointF(900, 100)}, Objects(1).PathPoints)
    End Sub

    <Fact>
    Public Sub ImportSVGStartsALaterRelativeMoveFromTheCurrentPoint()
        Dim Doc = NewDocument()
        ' The pair after the first m is an implicit relative line, giving (30, 10). The later m
        ' 5,5 starts from that point, giving (35, 15), yet stays in the same object. The second
        ' path's opening m is taken as absolute, (100, 100).
        Dim FileName = NewFile(".svg", "<svg><path d=""m 10,10 20,0 m 5,5 0,20""/><path d=""m 100,100 10,0""/></svg>")
        AnswerDialogs(Sub() StartUp.MyTopForm.ImportSVGFileToolStripMenuItem.PerformClick(), FileName)

        Dim Objects = Doc.MyCanvasControl.MyGraphicObjects
        Assert.Equal({New PointF(10, 10), New PointF(30, 10), New PointF(35, 15), New PointF(35, 35)}, Objects(0).PathPoints)
        Assert.Equal({New PointF(100, 100), New PointF(110, 100)}, Objects(1).PathPoints)
    End Sub

    <Fact>
    Public Sub ImportSVGOfAMalformedFileIsReportedAndAddsNothing()
        Dim Doc = NewDocument()
        ' The second path element has no d attribute.
        Dim FileName = NewFile(".svg", "<svg><path d=""M10,10 L100,10""/><path/></svg>")
        Dim Messages = AnswerDialogs(Sub() StartUp.MyTopForm.ImportSVGFileToolStripMenuItem.PerformClick(), FileName)
        Assert.Single(Messages)
        ' Not even the valid first path is kept, and the canvas goes back to Selecting mode.
        Assert.Empty(Doc.MyCanvasControl.MyGraphicObjects)
        Assert.Equal("Selecting", Doc.MyCanvasControl.CurrentMode)
    End Sub

    <Fact>
    Public Sub SavedDesignReopensEqual()
        Dim Doc = NewDocument()
        AddStitchObject(Doc, 7, New PointF(1, 2), New PointF(30, 40))
        AddStitchObject(Doc, 3, New PointF(5, 5), New PointF(6, 70), New PointF(80, 9)).Closed = True
        Dim FileName = NewFile(".stich")
        Dim Saved As Boolean
        ' SaveAs asks for the name through a dialog, so its result is captured inside the lambda.
        AnswerDialogs(Sub() Saved = StartUp.MyTopForm.SaveAs(), FileName)
        Assert.True(Saved)
        Assert.Equal("Saved", Doc.DocumentStatus)

        ' Open takes the same name from its dialog and makes a new current document, which the
        ' next line picks up.
        AnswerDialogs(Sub() StartUp.MyTopForm.OpenMenuItem.PerformClick(), FileName)
        Dim Reopened = StartUp.MyNewCurrentDocument
        Assert.NotSame(Doc, Reopened)
        ' Describe joins the type, colour, ARGB value, closed flag and all three point lists of
        ' each object in order, so equal strings mean equal objects in the same order.
        Dim Describe = Function(D As MyDocument) String.Join(";", D.MyCanvasControl.MyGraphicObjects.Select(
            Function(G) G.TypeOfStichLine & G.ColorNumber & G.Color.ToArgb & G.Closed & String.Join(",", G.PathPoints) & String.Join(",", G.PointTypes) & String.Join(",", G.StichLinePoints)))
        Assert.Equal(Describe(Doc), Describe(Reopened))
    End Sub

    <Fact>
    Public Sub SaveAndExportThatCannotWriteTheirFileSaySo()
        Dim Doc = NewDocument()
        AddStitchObject(Doc, 1, New PointF(0, 0), New PointF(30, 0))
        ' The document is marked Changed so the test can check that a failed save leaves it that
        ' way.
        Doc.DocumentStatus = "Changed"
        ' The "missing" folder is never created, so both writes fail with a directory-not-found
        ' error.
        Dim NoFolder = Path.Combine(TempFolder, "missing", "design")
        ' Saved starts at True, so the False assertion shows that Save really returned False.
        Dim Saved As Boolean = True
        Dim Messages = AnswerDialogs(Sub()
                                         Saved = StartUp.MyTopForm.Save(NoFolder & ".stich")
                                         StartUp.MyTopForm.ExportDSTFile(Doc.MyCanvasControl.MyGraphicObjects, NoFolder & ".dst")
                                     End Sub)
        Assert.False(Saved)
        Assert.Equal("Changed", Doc.DocumentStatus)
        ' One message comes from Save and one from the export, and each names the exception type.
        Assert.Equal(2, Messages.Count)
        Assert.All(Messages, Sub(M) Assert.Contains("DirectoryNotFound", M))
    End Sub

    ' A serializable type that QuadaFen never saves; each copy that a read makes counts itself.
    <Serializable> Public Class ForeignType
        ''' <summary>
        ''' Made is shared, so it counts the instances built by every read. The OnDeserialized
        ''' method runs once for each ForeignType the formatter builds.
        ''' </summary>
        Public Shared Made As Integer
        <Runtime.Serialization.OnDeserialized> Private Sub Count(Context As Runtime.Serialization.StreamingContext)
            Made += 1
        End Sub
    End Class

    <Fact>
    Public Sub AFileHoldingATypeQuadaFenDoesNotSaveIsRefusedBeforeTheTypeIsMade()
        Dim Doc = NewDocument()
        ' The object is selected so that the PatternFilename and LetteringFilename rows raised
        ' below have a target.
        AddStitchObject(Doc, 1, New PointF(0, 0), New PointF(300, 0)).Selected = True
        Dim FileName = NewFile(".stich")
        Using FS As New FileStream(FileName, FileMode.Create)
            Call New Runtime.Serialization.Formatters.Binary.BinaryFormatter().Serialize(FS, New List(Of ForeignType) From {New ForeignType})
        End Using
        ' The count is reset after writing, so only reads made in this test are counted.
        ForeignType.Made = 0
        ' Opened as a design and read as a fill pattern, picked as a stitch pattern and as lettering,
        ' and read as the settings.
        AnswerDialogs(Sub()
                          StartUp.MyTopForm.OpenMenuItem.PerformClick()
                          StartUp.MyTopForm.Open(FileName, New Boolean(0, 0) {})
                          For Each Name In {"PatternFilename", "LetteringFilename"}
                              ' Raises the grid's PropertyValueChanged event with a ChangedRow, as
                              ' picking the file in the grid would.
                              Raise(Doc.PropertyGrid1, "PropertyValueChanged", New PropertyValueChangedEventArgs(New ChangedRow(Name, FileName), ""))
                          Next
                          StartUp.GetDefaultsData(FileName)
                      End Sub, FileName)
        ' A count still at 0 shows that none of these reads built a ForeignType.
        Assert.Equal(0, ForeignType.Made)
    End Sub

    <Fact>
    Public Sub InstallCopiesPatternAndLetteringFilesIntoTheSharedFolders()
        StartProgram()
        Dim Source = Path.Combine(TempFolder, "install")
        Directory.CreateDirectory(Source)
        ' Each file holds its own name, so a copy can be recognised by its content.
        For Each Name In {"a.filpat", "b.ewlet", "c.stipat", "d.txt"}
            File.WriteAllText(Path.Combine(Source, Name), Name)
        Next
        AnswerDialogs(Sub() StartUp.MyTopForm.InstallStitchPatternsLetteringFillPatternsToolStripMenuItem.PerformClick(), Source)
        Dim SharedFolder = StartUp.CommonApplicationDataFolderLocation
        ' Files are sorted by extension: .filpat goes to FillPatterns, .ewlet to Lettering and
        ' .stipat to StitchPatterns.
        Assert.Equal("a.filpat", File.ReadAllText(Path.Combine(SharedFolder, "FillPatterns", "a.filpat")))
        Assert.True(File.Exists(Path.Combine(SharedFolder, "Lettering", "b.ewlet")))
        Assert.True(File.Exists(Path.Combine(SharedFolder, "StitchPatterns", "c.stipat")))
        ' The .txt file is found nowhere under the shared folder, at any depth.
        Assert.False(Directory.EnumerateFiles(SharedFolder, "d.txt", SearchOption.AllDirectories).Any)
    End Sub

    ' A changed row of the property grid, as the grid hands it to PropertyValueChanged.
    Private Class ChangedRow
        Inherits GridItem
        Private ReadOnly RowName As String, RowValue As Object
        Public Sub New(Name As String, Value As Object)
            RowName = Name
            RowValue = Value
        End Sub
        Public Overrides ReadOnly Property PropertyDescriptor As PropertyDescriptor
            Get
                ' A property descriptor is made on the fly whose Name is RowName, so the handler
                ' can read which row changed.
                Return TypeDescriptor.CreateProperty(GetType(ChangedRow), RowName, GetType(Object))
            End Get
        End Property
        Public Overrides ReadOnly Property Value As Object
            Get
                Return RowValue
            End Get
        End Property
        ''' <summary>
        ''' The remaining overrides are left at their default values.
        ''' </summary>
        Public Overrides ReadOnly Property GridItems As GridItemCollection
        Public Overrides ReadOnly Property GridItemType As GridItemType
        Public Overrides ReadOnly Property Label As String
        Public Overrides ReadOnly Property Parent As GridItem
        Public Overrides Function [Select]() As Boolean
            Return True
        End Function
    End Class

    <Fact>
    Public Sub PasteStitchesToStitchPatternFileWritesWhatThePatternFilenameRowLoads()
        Dim Doc = NewDocument()
        Dim Stitches = {New PointF(0, 0), New PointF(10, -5), New PointF(20, 0)}
        ' CopiedStitches is set directly, in place of a copy from the canvas.
        StartUp.MyTopForm.CopiedStitches = Stitches.ToList
        Dim FileName = NewFile(".stipat")
        AnswerDialogs(Sub() StartUp.MyTopForm.PasteStitchesToStitchPatternFileToolStripMenuItem.PerformClick(), FileName)

        Dim Pattern = AddStitchObject(Doc, 1, New PointF(0, 0), New PointF(300, 0))
        Pattern.Selected = True
        ' Loading the written file through the PatternFilename row closes the round trip: the
        ' points read back must equal the points pasted.
        Raise(Doc.PropertyGrid1, "PropertyValueChanged", New PropertyValueChangedEventArgs(New ChangedRow("PatternFilename", FileName), ""))
        Assert.Equal(Stitches, Pattern.StichObjectPoints)
    End Sub

    <Fact>
    Public Sub APatternFilenameRowThatCannotBeReadSaysSoAndUndoTakesItBack()
        Dim Doc = NewDocument()
        Dim Pattern = AddStitchObject(Doc, 1, New PointF(0, 0), New PointF(300, 0))
        Pattern.Selected = True
        ' The undo state is recorded before the change, so one undo returns to it.
        Doc.MyCanvasControl.UpdateUndoBuffer()
        Dim Missing = Path.Combine(TempFolder, "missing.stipat")
        Dim Messages = AnswerDialogs(Sub() Raise(Doc.PropertyGrid1, "PropertyValueChanged", New PropertyValueChangedEventArgs(New ChangedRow("PatternFilename", Missing), "")))
        Assert.Single(Messages)
        Doc.MyCanvasControl.UndoOperation()
        ' After the undo, the filename row holds the value it had before the change.
        Assert.Equal("", Doc.MyCanvasControl.MyGraphicObjects.Single.StitchPatternFilename)
    End Sub

    <Fact>
    Public Sub PasteStitchesToNewPathAtSameLocationKeepsThePositions()
        Dim Doc = NewDocument()
        Dim Stitches = {New PointF(3, 4), New PointF(50, 60)}
        StartUp.MyTopForm.CopiedStitches = Stitches.ToList
        ' The pasted stitches become one new as-drawn path at the same positions.
        StartUp.MyTopForm.PasteStichesToNewPathAtSameLocationButton.PerformClick()
        Assert.Equal(Stitches, Doc.MyCanvasControl.MyGraphicObjects.Single.PathPoints)
        Assert.Equal("AsDrawnSingle", Doc.MyCanvasControl.MyGraphicObjects.Single.TypeOfStichLine)
    End Sub

    <Fact>
    Public Sub SaveWritesASavedDocumentToItsFileWithoutAskingForAName()
        Dim Doc = NewDocument()
        Dim FileName = Path.Combine(TempFolder, Guid.NewGuid.ToString("N") & ".stich")
        ' Saving to an explicit name first gives the document a file before any object is added.
        StartUp.MyTopForm.Save(FileName)
        Dim G As New GraphicOject
        G.InitializeComponents()
        Doc.MyCanvasControl.MyGraphicObjects.Add(G)
        ' Any dialog (Save As asking for a name) is counted and closed.
        Dim Asked As Integer, Tick As New Timer With {.Interval = 200}
        AddHandler Tick.Tick, Sub()
                                  For Each Dialog In Application.OpenForms.Cast(Of Form).Where(Function(F) F.Modal).ToList
                                      Asked += 1
                                      Dialog.Close()
                                  Next
                              End Sub
        Tick.Start()
        StartUp.MyTopForm.SaveToolStripMenuItem.PerformClick()
        Tick.Stop()
        Assert.Equal(0, Asked)
        Using FS As New FileStream(FileName, FileMode.Open)
            ' The file now holds the object added after the first save, so the menu wrote the
            ' current state to the remembered file.
            Assert.Single(CType(New Runtime.Serialization.Formatters.Binary.BinaryFormatter().Deserialize(FS), List(Of GraphicOject)))
        End Using
    End Sub

End Class
