' Turns the path elements of an SVG file into graphic objects on the canvas, and fills the
' document's property grid from the selected graphic object. ImportSVGFile reads each path's d
' attribute and has CleanSVGDataToBeParsable split it into single-space tokens. It then walks
' those tokens with a small state machine that appends to MyCurrentGraphObject's PathPoints,
' PointTypes and NodeSnaps in step, one entry in each per point. Between tokens, the field
' CurrentBiezerPoint0 holds the position inside a cubic segment. UpdatePropertyGrid rebuilds every
' item of PropertyGrid1 from the first selected object, and sets CurrentEditingGraphic as it
' attaches the EditJumpStitches, EditTextSpacing and EditSectionOrder click handlers.
' ScrollToGraphicCell brings the selected object's row into view in the thumbnail grid, and
' EditFillPatternPoints is the click handler for the fill pattern points item.
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.InteropServices

Partial Public Class CanvasControl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Each path element becomes one new graphic object. The select on tokens treats M, L, C, S and
    ''' Z in either case as commands, and every point is stored in absolute coordinates, with
    ''' relative pairs resolved against EndPoint0, the last endpoint added.
    ''' </summary>
    Public Sub ImportSVGFile(ByVal Filename As String)

        Dim MyDoc As New Xml.XmlDocument
        ' With no resolver, external resources that the file refers to, such as a DTD or external
        ' entities, are not fetched while it loads.
        MyDoc.XmlResolver = Nothing
        MyDoc.Load(Filename)

        ' Paths holds the path elements in document order, including those nested inside groups.
        ' Only the d attribute is read, so coordinates are taken as written and any transform
        ' attributes are not applied.
        Dim Paths As Xml.XmlNodeList = MyDoc.GetElementsByTagName("path")
        ' These parser states are declared once for the whole file, so they carry from one path
        ' into the next until a command letter in the new path resets them.
        Dim IsRelative As Boolean = False
        Dim NextIsMoveTo As Boolean = False
        ' Assigning Nothing gives PointF its default value of 0,0, which is used if a relative
        ' pair comes before any endpoint has been added.
        Dim EndPoint0 As PointF = Nothing
        Dim NewPoint As PointF = Nothing
        Dim IsCubic As Boolean = False
        Dim Smooth As Boolean = False
        For I = 0 To Paths.Count - 1
            Select Case Paths(I).Name
                Case "path"
                    ' The tokens are command letters, numbers, and empty strings left by leading
                    ' or doubled spaces.
                    Dim NodeArray() As String = Split(CleanSVGDataToBeParsable(Paths(I).Attributes.GetNamedItem("d").InnerText), " ")
                    CreateNewGraphObject()
                    StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "Creating"
                    ' K is changed inside the loop to skip over a y value. The upper bound of a
                    ' For loop is evaluated once, on entry.
                    For K = 0 To NodeArray.Count - 1
                        Dim Node As String = NodeArray(K)
                        ' Every command letter says whether the segments after it are S or s ones.
                        If Node <> "" And Not IsNumeric(Node) Then Smooth = (Node = "S" Or Node = "s")
                        Select Case Node
                            Case "M"
                                IsRelative = False
                                ' NextIsMoveTo marks only the first pair after M or m, and it is
                                ' cleared as soon as that pair is stored.
                                NextIsMoveTo = True
                                IsCubic = False
                                CurrentBiezerPoint0 = 0
                            Case "m"
                                IsRelative = True
                                NextIsMoveTo = True
                                IsCubic = False
                                CurrentBiezerPoint0 = 0
                            Case "L"
                                IsRelative = False
                                NextIsMoveTo = False
                                IsCubic = False
                                CurrentBiezerPoint0 = 0
                            Case "l"
                                IsRelative = True
                                NextIsMoveTo = False
                                IsCubic = False
                                CurrentBiezerPoint0 = 0
                            ' Cubic commands start the counter at 1, so their first pair is typed
                            ' as a control point. S and s also start at 1, which is the value the
                            ' reflection step checks before it inserts the implied first control
                            ' point.
                            Case "C"
                                IsRelative = False
                                NextIsMoveTo = False
                                IsCubic = True
                                CurrentBiezerPoint0 = 1
                            Case "c"
                                IsRelative = True
                                NextIsMoveTo = False
                                IsCubic = True
                                CurrentBiezerPoint0 = 1
                            Case "S"
                                IsRelative = False
                                NextIsMoveTo = False
                                IsCubic = True
                                CurrentBiezerPoint0 = 1
                            Case "s"
                                IsRelative = True
                                NextIsMoveTo = False
                                IsCubic = True
                                CurrentBiezerPoint0 = 1
                            Case "z", "Z"
                                ' Closing only sets the flag. No point is added, and EndPoint0
                                ' stays on the last endpoint instead of returning to the subpath
                                ' start, so relative pairs after z are offsets from that last
                                ' endpoint.
                                MyCurrentGraphObject.Closed = True
                            ' Empty tokens come from the leading space and from any doubled spaces
                            ' the cleaner leaves behind.
                            Case ""
                                'nothing
                            Case Else
                                ' Any other token is read as the x of a pair, and the next token
                                ' as its y. K is then advanced so the loop does not read the y
                                ' again. Val stops at the first character it can't use and reads a
                                ' period as the decimal separator whatever the culture, so "12.5"
                                ' gives 12.5.
                                NewPoint = New PointF(Val(NodeArray(K)), Val(NodeArray(K + 1)))
                                K = K + 1
                                ' An S or s segment's first control point is the previous second
                                ' control point reflected about the current point, or the current
                                ' point itself after a segment that is not cubic. Its pairs are
                                ' then the second control point and the endpoint.
                                If Smooth And CurrentBiezerPoint0 = 1 Then
                                    Dim Reflected As PointF = EndPoint0
                                    ' PointTypes and PathPoints are kept in step, and a cubic
                                    ' segment ends with a control point followed by its endpoint.
                                    ' A ControlPoint second from the end therefore means the
                                    ' previous segment was cubic. With that control point at
                                    ' (10,0) and EndPoint0 at (20,0), the reflection is (30,0).
                                    ' After M or L, that entry is an EndPoint, so the current
                                    ' point itself is used.
                                    If MyCurrentGraphObject.PointTypes.Count > 1 AndAlso MyCurrentGraphObject.PointTypes(MyCurrentGraphObject.PointTypes.Count - 2) = "ControlPoint" Then
                                        Dim Previous As PointF = MyCurrentGraphObject.PathPoints(MyCurrentGraphObject.PathPoints.Count - 2)
                                        Reflected = New PointF(2 * EndPoint0.X - Previous.X, 2 * EndPoint0.Y - Previous.Y)
                                    End If
                                    MyCurrentGraphObject.PathPoints.Add(Reflected)
                                    MyCurrentGraphObject.PointTypes.Add("ControlPoint")
                                    MyCurrentGraphObject.NodeSnaps.Add(New NodeSnapsClass)
                                    ' With the counter at 2, the pair being read now becomes the
                                    ' second control point and the next pair becomes the endpoint.
                                    ' The counter then returns to 1, so a further pair under the
                                    ' same S repeats the reflection. "S 3 3 4 4 5 5 6 6" adds
                                    ' Reflected, Control, End, Reflected, Control, End.
                                    CurrentBiezerPoint0 = 2
                                End If
                                'Set Points
                                If NextIsMoveTo Then
                                    ' Only an m that starts the object is absolute. A later m is an
                                    ' offset from EndPoint0, as its l pairs are.
                                    If IsRelative And MyCurrentGraphObject.PathPoints.Count > 0 Then NewPoint = New PointF(NewPoint.X + EndPoint0.X, NewPoint.Y + EndPoint0.Y)
                                    MyCurrentGraphObject.PathPoints.Add(NewPoint)
                                    ' Only the first pair after M or m is a move. Later pairs
                                    ' under the same letter are taken as lines, absolute after M
                                    ' and relative after m, because IsRelative is left unchanged.
                                    NextIsMoveTo = False
                                Else
                                    ' IsRelative is set by the lowercase commands, whose pairs are
                                    ' offsets from EndPoint0.
                                    If IsRelative Then 'if its a m or l
                                        ' EndPoint0 changes only when an endpoint is typed below,
                                        ' so all three pairs of a c segment are offsets from the
                                        ' segment's start. Starting from (10,10), "c 1 0 2 0 3 0"
                                        ' adds (11,10), (12,10) and (13,10), and only then does
                                        ' EndPoint0 become (13,10).
                                        MyCurrentGraphObject.PathPoints.Add(New PointF(NewPoint.X + EndPoint0.X, NewPoint.Y + EndPoint0.Y))
                                    Else 'if it M or L then do normal
                                        MyCurrentGraphObject.PathPoints.Add(NewPoint)
                                    End If
                                End If
                                'Set PointTypes
                                If IsCubic Then
                                    ' A cubic segment is three pairs. Counter values 1 and 2 mark
                                    ' control points, and 3 wraps to 0 for the endpoint. "C 1 1 2
                                    ' 2 3 3 4 4 5 5 6 6" gives Control, Control, End, Control,
                                    ' Control, End. S and s run through the same cycle from its
                                    ' second control point, after their reflected first one.
                                    If CurrentBiezerPoint0 > 2 Then
                                        CurrentBiezerPoint0 = 0
                                    End If
                                    If CurrentBiezerPoint0 = 0 Then
                                        MyCurrentGraphObject.PointTypes.Add("EndPoint")
                                        MyCurrentGraphObject.NodeSnaps.Add(New NodeSnapsClass)
                                        ' EndPoint0 follows the last endpoint, so the next
                                        ' relative pair and the next S reflection are measured
                                        ' from it.
                                        EndPoint0 = MyCurrentGraphObject.PathPoints.Last
                                    End If
                                    If CurrentBiezerPoint0 = 1 Or CurrentBiezerPoint0 = 2 Then
                                        MyCurrentGraphObject.PointTypes.Add("ControlPoint")
                                        MyCurrentGraphObject.NodeSnaps.Add(New NodeSnapsClass)
                                    End If
                                    CurrentBiezerPoint0 += 1
                                Else
                                    ' Every move or line pair is an endpoint, so each one also
                                    ' moves EndPoint0.
                                    MyCurrentGraphObject.PointTypes.Add("EndPoint")
                                    MyCurrentGraphObject.NodeSnaps.Add(New NodeSnapsClass)
                                    EndPoint0 = MyCurrentGraphObject.PathPoints.Last
                                End If
                        End Select
                    Next
                    ' This is called once per path element, after every token of its d attribute
                    ' has been stored.
                    StartUp.MyTopForm.DoneDrawingAddGraphicToList()
            End Select
        Next
    End Sub
    ''' <summary>
    ''' Rewrites SVG path data so that splitting on single spaces gives one token per command letter
    ''' or number. For example, "M10,20L30-5z" becomes " M 10 20 L 30 -5 z ".
    ''' </summary>
    Public Function CleanSVGDataToBeParsable(ByVal SVGData As String) As String
        Dim result As String = SVGData
        result = Misc.ReplaceCharacterWithCharacter(result, ",", " ")
        Dim ParsedArray() As String = Split(result, " ")
        For I = 0 To ParsedArray.Count - 1
            ' Numbers in exponent form are rewritten first, because the minus-sign padding below
            ' would otherwise split a value such as 2.5e-1 into two tokens. The value passes
            ' through Single, which keeps about seven significant digits.
            If InStr(ParsedArray(I), "e") <> 0 Then
                Dim ParsedValue As Single = Val(ParsedArray(I))
                ' Str puts a leading space before a non-negative number, and the space-collapsing
                ' loop below absorbs it.
                ParsedArray(I) = Str(ParsedValue)
            End If
        Next
        ' The tokens are joined back with a space after each one, so the string ends in a space.
        result = ""
        For I = 0 To ParsedArray.Count - 1
            result = result + ParsedArray(I) + " "
        Next
        ' Each handled command letter gets a space on both sides so that it becomes a token of its
        ' own.
        result = Misc.ReplaceCharacterWithCharacter(result, "m", " m ")
        result = Misc.ReplaceCharacterWithCharacter(result, "M", " M ")
        result = Misc.ReplaceCharacterWithCharacter(result, "L", " L ")
        result = Misc.ReplaceCharacterWithCharacter(result, "l", " l ")
        result = Misc.ReplaceCharacterWithCharacter(result, "C", " C ")
        result = Misc.ReplaceCharacterWithCharacter(result, "c", " c ")
        ' A minus sign gets a space only before it, so it stays attached to its number while
        ' numbers written back to back, as in "10-5", are split into "10" and "-5".
        result = Misc.ReplaceCharacterWithCharacter(result, "-", " -")
        result = Misc.ReplaceCharacterWithCharacter(result, "z", " z ")
        result = Misc.ReplaceCharacterWithCharacter(result, "Z", " Z ")
        result = Misc.ReplaceCharacterWithCharacter(result, "S", " S ")
        result = Misc.ReplaceCharacterWithCharacter(result, "s", " s ")
        ' Ten passes of collapsing double spaces shrink the runs the padding creates. The leading
        ' space still yields an empty first token, which ImportSVGFile skips.
        For I = 1 To 10
            result = Misc.ReplaceCharacterWithCharacter(result, "  ", " ")
        Next
        Return result
    End Function
    ''' <summary>
    ''' Scrolls the thumbnail grid so the first selected object's row is at the top, taking the row
    ''' index to be the object's index in MyGraphicObjects. If nothing is selected, the grid stays
    ''' where it is.
    ''' </summary>
    Public Sub ScrollToGraphicCell()
        For I = 0 To MyGraphicObjects.Count - 1
            If MyGraphicObjects(I).Selected = True Then
                StartUp.MyNewCurrentDocument.GraphicObjectThumbnailGrid.FirstDisplayedScrollingRowIndex = I
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Clears PropertyGrid1, refills it from the first selected object in MyGraphicObjects, then
    ''' refreshes it. With nothing selected, the grid is left empty. Every item is added for every
    ''' stitch type and only its visibility flag changes, so the grid holds the same items in the
    ''' same order for any object. An exception at any step ends the fill, leaves the items already
    ''' added in place and skips the Refresh.
    ''' </summary>
    Public Sub UpdatePropertyGrid()
        Try

            StartUp.MyNewCurrentDocument.PropertyGrid1.Item.Clear()

            ' Index 0 is left unset and indexes 1 to 64 hold the thread color names, so
            ' ColorNumber is used directly as the index when the current color is shown.
            Dim ColorDescriptions(64) As String
            Dim ShowItems As Boolean
            Dim MyGraphic As GraphicOject
            For I = 1 To 64
                ColorDescriptions(I) = Misc.ThreadColors(I).Description
            Next

            For I = 0 To MyGraphicObjects.Count - 1

                MyGraphic = MyGraphicObjects(I)
                If MyGraphic.Selected Then

                    Dim NumberOfStitches As Integer

                    ' For cutwork, the stitch count is the sum over the child graphics.
                    ' NumberOfStitches starts at 0 and is worked out only once, because the loop
                    ' exits after the first selected object.
                    If MyGraphic.TypeOfStichLine = "Cutwork" Then
                        For Each Child As GraphicOject In MyGraphic.ChildGraphic
                            NumberOfStitches += Child.StichLinePoints.Count
                        Next
                    Else
                        NumberOfStitches = MyGraphic.StichLinePoints.Count
                    End If

                    'Name, Value, catagory,description, visible

                    With StartUp.MyNewCurrentDocument.PropertyGrid1
                        'Following is a common group of controls for all vector/complex Graphic objects
                        'brother colors and system color filled with default choices
                        'type filled with default choices
                        If MyGraphic.ShowImage Then
                            ShowItems = False
                        Else
                            ShowItems = True
                        End If

                        ' After each Add, the item is set up through .Item.Count - 1, which
                        ' addresses the item just added, so these assignments must come right
                        ' after their Add. Choices and the current value are filled in only when
                        ' the item is visible.
                        .Item.Add("Brother Color", "", False, "Color", "Brother embroidery colors", ShowItems)
                        If ShowItems Then
                            .Item.Item(.Item.Count - 1).Choices = New SettingsList.CustomChoices(ColorDescriptions, False)
                            .Item.Item(.Item.Count - 1).Value = ColorDescriptions(MyGraphic.ColorNumber)
                        End If
                        ' The third argument is True for System Color and NumberOfStitches. For
                        ' PatternScale, PatternNumber and PatternOffset it takes PatternAuto, and
                        ' for the lettering items it comes from the scaling flags.
                        .Item.Add("System Color", MyGraphic.Color, True, "Color", "Matching System Color", ShowItems)
                        .Item.Add("Length", MyGraphic.StichLength, False, "Stitches", "Length of Stitch in tenths of a millimeter", ShowItems)
                        .Item.Add("Type", "", False, "Stitches", "The type of a stitch single, triple,..., pattern (applys a previously pasted pattern Stitch to the path, see edit menu)", ShowItems)
                        If ShowItems Then
                            .Item.Item(.Item.Count - 1).Choices = New SettingsList.CustomChoices(Misc.MyTypeOfStichLines, False)
                            .Item.Item(.Item.Count - 1).Value = MyGraphic.TypeOfStichLine
                        End If
                        .Item.Add("ID", MyGraphic.ID, False, "Misc", "", True)
                        .Item.Add("LockAtStart", MyGraphic.LockAtStart, False, "Misc", "Set if a locking Stitch will be placed at the start of this object", ShowItems)
                        .Item.Add("LockAtEnd", MyGraphic.LockAtEnd, False, "Misc", "Set if a locking Stitch will be placed at the end of this object", ShowItems)
                        .Item.Add("NumberOfStitches", NumberOfStitches, True, "Stitches", "Number of Stitches in this object", ShowItems)
                        .Item.Add("ConstructionLine", MyGraphic.ConstructionLine, False, "Misc", "The offset from starting position of patterns applied", ShowItems)
                        .Item.Add("AddStitchesToLines", MyGraphic.AddStitchesToLines, False, "Stitches", "Set if stitches will be added to lines longer than the stitch length.", ShowItems)
                        .Item.Add("Closed", MyGraphic.Closed, False, "Stitches", "Closes the figure.", ShowItems)
                        .Item.Add("Hide", MyGraphic.Hide, False, "Misc", "If true the object is hidden from the canvas.", True)
                        .Item.Add("EditJumpStitches", "Auto", False, "Misc", "Click to this to manually add anchor points for jump stitches.", ShowItems)
                        If ShowItems Then
                            ' CurrentEditingGraphic records this object's index when its click
                            ' handler is attached, and the spacing and fill order items below set
                            ' it the same way.
                            CurrentEditingGraphic = I
                            .Item.Item(.Item.Count - 1).OnClick = AddressOf EditJumpStitches
                            .Item.Item(.Item.Count - 1).Value = MyGraphic.EditJumpStitches
                        End If

                        'following shows only if a pattern is chosen 
                        If MyGraphic.TypeOfStichLine = "StitchPattern" Then
                            ShowItems = True
                        Else
                            ShowItems = False
                        End If
                        .Item.Add("Auto", MyGraphic.PatternAuto, False, "StitchPattern", "The Scale of the pattern applied automatically", ShowItems)
                        .Item.Add("PatternScale", MyGraphic.PatternScale, MyGraphic.PatternAuto, "StitchPattern", "The Scale of the pattern applied", ShowItems)
                        .Item.Add("PatternNumber", MyGraphic.PatternCount, MyGraphic.PatternAuto, "StitchPattern", "The number of patterns applied", ShowItems)
                        .Item.Add("PatternOffset", MyGraphic.PatternOffset, MyGraphic.PatternAuto, "StitchPattern", "The offset from starting position of patterns applied", ShowItems)
                        .Item.Add("PatternFilename", "", False, "StitchPattern", "The file of the stitch pattern", ShowItems)
                        If ShowItems Then
                            .Item.Item(.Item.Count - 1).UseFileNameEditor = True
                            .Item.Item(.Item.Count - 1).FileNameDialogType = SettingsList.UIFilenameEditor.FileDialogType.Open
                            .Item.Item(.Item.Count - 1).FileNameFilter = "Fill Pattern files (*.stipat)|*.stipat"
                            .Item.Item(.Item.Count - 1).Value = MyGraphic.StitchPatternFilename
                            ' The dialog opens in the folder that holds the current pattern file.
                            ' If GetDirectoryInfo throws, or the path has no parent so Parent is
                            ' Nothing and reading FullName throws, the StitchPatterns folder under
                            ' the common application data location is used instead.
                            Try
                                Dim MyDirectoryInfo As IO.DirectoryInfo = My.Computer.FileSystem.GetDirectoryInfo(MyGraphic.StitchPatternFilename)
                                .Item.Item(.Item.Count - 1).InitialDirectory = MyDirectoryInfo.Parent.FullName
                            Catch ex As Exception
                                .Item.Item(.Item.Count - 1).InitialDirectory = StartUp.CommonApplicationDataFolderLocation + "\StitchPatterns"
                            End Try
                        End If

                        'If Cutwork then
                        If MyGraphic.TypeOfStichLine = "Cutwork" Then
                            ShowItems = True
                        Else
                            ShowItems = False
                        End If
                        .Item.Add("NumberOfCutters", MyGraphic.NumberOfCutters, False, "Cutwork", "2 Needles Red and Yellow, 4 Needles Red, Yellow, Green, Blue", ShowItems)
                        If ShowItems Then
                            .Item.Item(.Item.Count - 1).Choices = New SettingsList.CustomChoices(Misc.MyTypeOfCutterTypes, False)
                            .Item.Item(.Item.Count - 1).Value = MyGraphic.NumberOfCutters
                        End If
                        .Item.Add("CutLineLength", MyGraphic.CutLineLength, False, "Cutwork", "The length of the cutline between securing tabs in tenth of a millimeter.", ShowItems)
                        .Item.Add("TabSize", MyGraphic.TabSize, False, "Cutwork", "The size of the securing tabs in tenths of a millimeter.  If set to zero no securing tabs will be used.", ShowItems)
                        .Item.Add("CutterSpacing", MyGraphic.CutterSpacing, False, "Cutwork", "The spacing of the cuts by the cutwork needle in tenths of a millimeter.", ShowItems)

                        'If EmbroideryFont then
                        If MyGraphic.TypeOfStichLine = "EmbroideryFont" Then
                            ShowItems = True
                        Else
                            ShowItems = False
                        End If
                        ' A missing LetterID is stored back on the object as an empty string
                        ' before it is shown, and LetteringText is treated the same way below.
                        If IsNothing(MyGraphic.LetterID) Then MyGraphic.LetterID = ""
                        .Item.Add("LetterID", MyGraphic.LetterID, False, "EmbroideryFont", "The keyboard letter that matches this letter", ShowItems)
                        .Item.Add("TextStartOffset", MyGraphic.TextStartOffset, False, "EmbroideryFont", "The offset before the letter", ShowItems)
                        .Item.Add("TextEndOffset", MyGraphic.TextEndOffset, False, "EmbroideryFont", "The offset after the letter", ShowItems)
                        .Item.Add("CanScaleLetters", MyGraphic.CanScaleLetters, False, "EmbroideryFont", "Set to scale letters", ShowItems)

                        'If text
                        If MyGraphic.TypeOfStichLine = "Lettering" Then
                            ShowItems = True
                        Else
                            ShowItems = False
                        End If
                        If IsNothing(MyGraphic.LetteringText) Then MyGraphic.LetteringText = ""
                        ' CanScaleLetters appears twice in the grid, once under EmbroideryFont and
                        ' once here, where its third argument is True.
                        .Item.Add("CanScaleLetters", MyGraphic.CanScaleLetters, True, "Lettering", "These letters are designed to be scaled.", ShowItems)
                        .Item.Add("FitToLine", MyGraphic.FitToLine, Not MyGraphic.CanScaleLetters, "Lettering", "The text is scaled to fit the length of the line", ShowItems)

                        ' SpacingValue starts False and becomes True when the letters cannot scale
                        ' or the text is fitted to the line. For example, CanScaleLetters True
                        ' with FitToLine False leaves it False. It is then passed as the third
                        ' argument for LetteringScale.
                        Dim SpacingValue As Boolean
                        If Not MyGraphic.CanScaleLetters Then SpacingValue = True
                        If MyGraphic.FitToLine Then SpacingValue = True

                        .Item.Add("LetteringScale", MyGraphic.LetteringScale, SpacingValue, "Lettering", "The scale the embroidery lettering.", ShowItems)
                        .Item.Add("LetteringText", MyGraphic.LetteringText, False, "Lettering", "The text of the lettering.", ShowItems)
                        ' The third argument of LetteringSpacing is False only when
                        ' TextSpacingAuto is exactly "Auto".
                        If MyGraphic.TextSpacingAuto = "Auto" Then
                            .Item.Add("LetteringSpacing", MyGraphic.TextSpacingValue, False, "Lettering", "The letter spacing when auto is selected.", ShowItems)
                        Else
                            .Item.Add("LetteringSpacing", MyGraphic.TextSpacingValue, True, "Lettering", "The letter spacing when auto is selected.", ShowItems)
                        End If
                        .Item.Add("SpacingAuto", "Auto", False, "Lettering", "Click this to manually edit the text spacing.", ShowItems)
                        If ShowItems Then
                            CurrentEditingGraphic = I
                            .Item.Item(.Item.Count - 1).OnClick = AddressOf EditTextSpacing
                            .Item.Item(.Item.Count - 1).Value = MyGraphic.TextSpacingAuto
                        End If
                        .Item.Add("LetteringFilename", "", False, "Lettering", "The file of the embroidery lettering", ShowItems)
                        If ShowItems Then
                            .Item.Item(.Item.Count - 1).UseFileNameEditor = True
                            .Item.Item(.Item.Count - 1).FileNameDialogType = SettingsList.UIFilenameEditor.FileDialogType.Open
                            .Item.Item(.Item.Count - 1).FileNameFilter = "Lettering files (*.ewlet)|*.ewlet"
                            .Item.Item(.Item.Count - 1).Value = MyGraphic.LetteringFilename
                            ' The lettering file dialog uses the same folder rule as the stitch
                            ' pattern file, falling back to the Lettering folder.
                            Try
                                Dim MyDirectoryInfo As IO.DirectoryInfo = My.Computer.FileSystem.GetDirectoryInfo(MyGraphic.LetteringFilename)
                                .Item.Item(.Item.Count - 1).InitialDirectory = MyDirectoryInfo.Parent.FullName
                            Catch ex As Exception
                                .Item.Item(.Item.Count - 1).InitialDirectory = StartUp.CommonApplicationDataFolderLocation + "\Lettering"
                            End Try
                        End If

                        'if satin
                        If MyGraphic.TypeOfStichLine = "Satin" Then
                            ShowItems = True
                        Else
                            ShowItems = False
                        End If
                        .Item.Add("CurveCloseness", MyGraphic.CurveCloseness, False, "Satin", "Increasing makes curve fit lines coarser", ShowItems)
                        .Item.Add("SatinWidthInside", MyGraphic.SatinWidthInside, False, "Satin", "Width of Inside Satin Border in tenths of a millimeters", ShowItems)
                        .Item.Add("SatinWidthOutside", MyGraphic.SatinWidthOutside, False, "Satin", "Width of Outside Satin Border in tenths of a millimeters", ShowItems)
                        .Item.Add("SatinSpacing", MyGraphic.SatinSpacing, False, "Satin", "Spacing Between Stitches in tenths of a millimeter", ShowItems)
                        .Item.Add("EvenSpacing", MyGraphic.EvenSpacing, False, "Satin", "Stitch spacing outside and inside is even, if set false outside spacing follows inside spacing for each line segment.", ShowItems)
                        .Item.Add("SatinEditType", "", False, "Satin", "Line, offsets line segments, curve, offsets original curve.", ShowItems)
                        If ShowItems Then
                            .Item.Item(.Item.Count - 1).Choices = New SettingsList.CustomChoices(Misc.MyTypeOfSatinEditTypes, False)
                            .Item.Item(.Item.Count - 1).Value = MyGraphic.SatinEditType
                        End If
                        .Item.Add("FeatherOutside", MyGraphic.FeatherOutside, False, "Satin", "Percentage of featuring 1 = 100%", ShowItems)
                        .Item.Add("FeatherInside", MyGraphic.FeatherInside, False, "Satin", "Percentage of featuring 1 = 100%", ShowItems)
                        .Item.Add("Manual", MyGraphic.SatinManual, False, "Satin", "If set to true you can manually edit the satin width points.", ShowItems)

                        'If fill
                        If MyGraphic.TypeOfStichLine = "Fill" Then
                            ShowItems = True
                        Else
                            ShowItems = False
                        End If

                        .Item.Add("Angle", MyGraphic.Angle, False, "Fill", "The angle of the fill pattern", ShowItems)
                        .Item.Add("Spacing", MyGraphic.Spacing, False, "Fill", "The spacing between the lines of the fill pattern", ShowItems)
                        .Item.Add("SpacingMax", MyGraphic.SpacingMax, False, "Fill", "The max spacing between the lines of the fill pattern if using a gradient fill.", ShowItems)
                        .Item.Add("FillFilename", "", False, "Fill", "The file of the repeating pattern", ShowItems)
                        If ShowItems Then
                            .Item.Item(.Item.Count - 1).UseFileNameEditor = True
                            .Item.Item(.Item.Count - 1).FileNameDialogType = SettingsList.UIFilenameEditor.FileDialogType.Open
                            .Item.Item(.Item.Count - 1).FileNameFilter = "Fill Pattern files (*.filpat)|*.filpat"
                            .Item.Item(.Item.Count - 1).Value = MyGraphic.Filename
                            ' The fill file dialog uses the same folder rule, and the gradient
                            ' file below falls back to the same FillPatterns folder.
                            Try
                                Dim MyDirectoryInfo As IO.DirectoryInfo = My.Computer.FileSystem.GetDirectoryInfo(MyGraphic.Filename)
                                .Item.Item(.Item.Count - 1).InitialDirectory = MyDirectoryInfo.Parent.FullName
                            Catch ex As Exception
                                .Item.Item(.Item.Count - 1).InitialDirectory = StartUp.CommonApplicationDataFolderLocation + "\FillPatterns"
                            End Try
                        End If
                        .Item.Add("GradientFilename", "", False, "Fill", "The file of the gradient curve", ShowItems)
                        If ShowItems Then
                            .Item.Item(.Item.Count - 1).UseFileNameEditor = True
                            .Item.Item(.Item.Count - 1).FileNameDialogType = SettingsList.UIFilenameEditor.FileDialogType.Open
                            .Item.Item(.Item.Count - 1).FileNameFilter = "Fill gradient files (*.filgrd)|*.filgrd"
                            .Item.Item(.Item.Count - 1).Value = MyGraphic.GradientFilename
                            Try
                                Dim MyDirectoryInfo As IO.DirectoryInfo = My.Computer.FileSystem.GetDirectoryInfo(MyGraphic.GradientFilename)
                                .Item.Item(.Item.Count - 1).InitialDirectory = MyDirectoryInfo.Parent.FullName
                            Catch ex As Exception
                                .Item.Item(.Item.Count - 1).InitialDirectory = StartUp.CommonApplicationDataFolderLocation + "\FillPatterns"
                            End Try
                        End If

                        .Item.Add("PatternIncX", MyGraphic.PatternIncX, False, "Fill", "The scale of the pattern larger numbers make it smaller in x", ShowItems)
                        .Item.Add("PatternIncY", MyGraphic.PatternIncY, False, "Fill", "The scale of the pattern larger numbers make it smaller in y", ShowItems)
                        .Item.Add("FillOffsetX", MyGraphic.FillOffsetX, False, "Fill", "The scale of the pattern larger numbers make it smaller in x", ShowItems)
                        .Item.Add("FillOffsetY", MyGraphic.FillOffsetY, False, "Fill", "The scale of the pattern larger numbers make it smaller in y", ShowItems)
                        .Item.Add("SoftFillEdge", MyGraphic.SoftFillEdge, False, "Fill", "If true one one point is at the end of every two stitch rows.", ShowItems)
                        .Item.Add("EditFillOrder", "Auto", False, "Fill", "Click to this to manually edit the fill order.", ShowItems)
                        If ShowItems Then
                            CurrentEditingGraphic = I
                            .Item.Item(.Item.Count - 1).OnClick = AddressOf EditSectionOrder
                            .Item.Item(.Item.Count - 1).Value = MyGraphic.EditFillOrder
                        End If

                        'if fillpattern
                        If MyGraphic.TypeOfStichLine = "FillPattern" Then
                            ShowItems = True
                        Else
                            ShowItems = False
                        End If
                        .Item.Add("Width", MyGraphic.ProgWidth, False, "FillPattern", "The width of repeating pattern", ShowItems)
                        .Item.Add("Height", MyGraphic.ProgHeight, False, "FillPattern", "The height of repeating pattern", ShowItems)
                        .Item.Add("Offset", MyGraphic.ProgOffset, False, "FillPattern", "The height of the offset for every other fill line.", ShowItems)
                        .Item.Add("Random", MyGraphic.ProgRandom, False, "FillPattern", "The offset will be random for every fill line within the offset value.", ShowItems)
                        .Item.Add("EditPoints", "Auto", False, "FillPattern", "Click to this to manually edit the fill points.", ShowItems)
                        If ShowItems Then
                            ' The points item shows the object's FillState as its value, and
                            ' clicking it opens the pattern points dialog through
                            ' EditFillPatternPoints.
                            .Item.Item(.Item.Count - 1).OnClick = AddressOf EditFillPatternPoints
                            .Item.Item(.Item.Count - 1).Value = MyGraphic.FillState
                        End If

                        'if image
                        If MyGraphic.ShowImage Then
                            ShowItems = True
                        Else
                            ShowItems = False
                        End If
                        .Item.Add("Opacity", MyGraphic.Opacity, False, "Image", "The opacity of the image", ShowItems)
                    End With

                    ' Stopping here limits the grid to the first selected object, even when
                    ' several objects are selected.
                    Exit For
                End If

            Next

            StartUp.MyNewCurrentDocument.PropertyGrid1.Refresh()

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Click handler for the fill pattern points item. It opens EditPatternPointsDialog modally and
    ''' returns "Auto" for a Yes result, and "Manual" for No or any other result, such as closing
    ''' the dialog.
    ''' </summary>
    Public Function EditFillPatternPoints(ByVal sender As System.Object, ByVal e As System.EventArgs) As String
        Select Case EditPatternPointsDialog.ShowDialog()
            Case System.Windows.Forms.DialogResult.Yes
                Return "Auto"
            Case System.Windows.Forms.DialogResult.No
                Return "Manual"
            Case Else
                Return "Manual"
        End Select
    End Function

End Class
