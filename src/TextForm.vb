' Turns typed text into closed outline objects on the current canvas. The OK handler renders the
' text into a GraphicsPath in the chosen font, scales it, and flattens its curves into straight
' segments. It then walks the flattened points, starting a new graph object at each figure start
' and adding that object to the canvas list at the figure's closing point. The radio buttons and
' check boxes set the stitch type, colour stepping and grouping. Load fills the inputs from
' application defaults and FormClosed writes them back, so the form reopens with the last values
' used.
Imports System.Drawing.Drawing2D

Public Class TextForm

    Private Sub OKButton_Click(sender As Object, e As EventArgs) Handles OKButton.Click
        Dim gp As New GraphicsPath
        Dim pt As New PointF With {.X = 0, .Y = 0}
        Dim textFormat As StringFormat = StringFormat.GenericDefault
        Dim figureStartIndex As Integer
        Try
            ' The text is laid out from the origin with the font size as the em size, so
            ' coordinates are in font units until the scale below is applied.
            gp.AddString(TextBox.Text, TextBox.Font.FontFamily, TextBox.Font.Style, TextBox.Font.Size, pt, textFormat)

            Dim m As New Matrix
            Dim s As New PointF
            Dim c As Integer = 0
            ' Val takes the leading number of the text and gives 0 for text that has none. The
            ' same factor is used for X and Y, so the letters keep their proportions; a value of 2
            ' doubles every coordinate.
            m.Scale(Val(ScaleTextBox.Text), Val(ScaleTextBox.Text))
            gp.Transform(m)
            m.Dispose()

            m = New Matrix
            ' An identity matrix means Flatten only replaces curves with line segments. The
            ' resolution is the flatness tolerance, so smaller values give more points. Mono's
            ' Flatten drops the close flag of a figure that ends in a curve, and CloseAllFigures
            ' puts it back.
            gp.Flatten(m, Val(ResolutionTextBox.Text))
            m.Dispose()
            gp.CloseAllFigures()

            ' One Guid is shared by every figure made in this call, so all of them can be tagged
            ' with the same group when GroupLettersCheckBox is checked.
            Dim myGuid As Guid = Guid.NewGuid()

            ' The points are read in path order. Each figure runs from a Start point to a closing
            ' point, and every point in between goes to the object created at that figure's start.
            For i = 0 To gp.PathPoints.Count - 1

                If gp.PathTypes(i) = PathPointType.Start Then
                    figureStartIndex = i
                    ' The settings and points that follow are written to MyCurrentGraphObject
                    ' right after this call, so each figure gets its own object.
                    StartUp.MyNewCurrentDocument.MyCanvasControl.CreateNewGraphObject()
                    ' The three stitch blocks set the same lock and satin values. Only Fill also
                    ' sets a pattern file, a soft edge and a 45 angle, and only AsDrawnQuad turns
                    ' AddStitchesToLines on.
                    If FillRadioButton.Checked Then
                        StartUp.MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.TypeOfStichLine = "Fill"
                        StartUp.MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.LockAtStart = True
                        StartUp.MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.LockAtEnd = True
                        StartUp.MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.CurveCloseness = 1
                        StartUp.MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.SatinSpacing = 4
                        StartUp.MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.SatinWidthInside = 10
                        StartUp.MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.SatinWidthOutside = 10
                        StartUp.MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.AddStitchesToLines = False
                        StartUp.MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.Filename = StartUp.CommonApplicationDataFolderLocation & "\FillPatterns\DefaultFillPattern.filpat"
                        StartUp.MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.SoftFillEdge = True
                        StartUp.MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.Angle = 45
                    End If
                    If AsDrawnQuadRadioButton.Checked Then
                        StartUp.MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.TypeOfStichLine = "AsDrawnQuad"
                        StartUp.MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.LockAtStart = True
                        StartUp.MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.LockAtEnd = True
                        StartUp.MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.CurveCloseness = 1
                        StartUp.MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.SatinSpacing = 4
                        StartUp.MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.SatinWidthInside = 10
                        StartUp.MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.SatinWidthOutside = 10
                        StartUp.MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.AddStitchesToLines = True
                    End If
                    If SatinRadioButton.Checked Then
                        StartUp.MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.TypeOfStichLine = "Satin"
                        StartUp.MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.LockAtStart = True
                        StartUp.MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.LockAtEnd = True
                        StartUp.MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.CurveCloseness = 1
                        StartUp.MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.SatinSpacing = 4
                        StartUp.MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.SatinWidthInside = 10
                        StartUp.MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.SatinWidthOutside = 10
                        StartUp.MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.AddStitchesToLines = False
                    End If
                    ' c counts figures, not letters, so the inner and outer outlines of an "o" get
                    ' different colours. The first figure gets 1. After 64 is assigned, c resets
                    ' to 0, so the 65th figure gets 1 again and the numbers cycle from 1 to 64.
                    If IncrementColorsCheckBox.Checked Then
                        c += 1
                        StartUp.MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.ColorNumber = c
                        StartUp.MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.Color = Misc.getColorFromIndex(StartUp.MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.ColorNumber)
                        If c > 63 Then c = 0
                    End If
                    If GroupLettersCheckBox.Checked Then
                        StartUp.MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.GroupGUID = myGuid
                    End If

                End If
                s = New PointF(gp.PathPoints(i).X, gp.PathPoints(i).Y)
                StartUp.MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.PathPoints.Add(s)
                ' A point type and a NodeSnapsClass are added with every point, which keeps the
                ' three lists the same length.
                StartUp.MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.PointTypes.Add("EndPoint")
                StartUp.MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.NodeSnaps.Add(New NodeSnapsClass)
                ' 129 and 161 mark the last point of a closed figure, which every figure is after
                ' CloseAllFigures. The object is added to the design only here.
                If gp.PathTypes(i) = "129" Or gp.PathTypes(i) = "161" Then
                    ' PointF equality compares X and Y exactly. When the last point already equals
                    ' the first, the object is added as it is; otherwise the figure's start point
                    ' is appended first, so the stored outline ends where it began.
                    If StartUp.MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.PathPoints.First = StartUp.MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.PathPoints.Last Then
                        StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Add(StartUp.MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject)
                        ' The ID is the object's 1-based position in the list just after it is
                        ' added.
                        StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.ID = StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Count
                    Else
                        s = New PointF(gp.PathPoints(figureStartIndex).X, gp.PathPoints(figureStartIndex).Y)
                        StartUp.MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.PathPoints.Add(s)
                        StartUp.MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.PointTypes.Add("EndPoint")
                        StartUp.MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.NodeSnaps.Add(New NodeSnapsClass)
                        StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Add(StartUp.MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject)
                        StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.ID = StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Count
                    End If
                End If
            Next

            ' The undo buffer is updated once, after all figures are added, not once per figure.
            StartUp.MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()

            ' The reference is cleared only after every figure is in MyGraphicObjects.
            StartUp.MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject = Nothing
        Catch ex As Exception
            ' If conversion fails partway, the objects already added stay in the list, and the
            ' cleanup below still runs.
            MessageBox.Show("Exception:" & ex.ToString, "Insert text error:")
        End Try
        ' Disposal, the return to Selecting mode and the close run whether the conversion worked
        ' or failed.
        gp.Dispose()
        StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "Selecting"
        StartUp.MyTopForm.DeselectToolBoxes()
        StartUp.MyTopForm.SelectMenu.Checked = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' The dialog opens with the current font and text colour and shows colour and effect choices.
    ''' </summary>
    Private Sub FontButton_Click(sender As Object, e As EventArgs) Handles FontButton.Click

        FontDialog1.ShowColor = True
        FontDialog1.Font = TextBox.Font
        FontDialog1.Color = TextBox.ForeColor
        FontDialog1.ShowEffects = True
        ' Only the font is copied back to TextBox; the colour picked in the dialog is not read.
        ' Cancel leaves the font unchanged.
        If FontDialog1.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
            TextBox.Font = FontDialog1.Font
        End If
    End Sub

    Private Sub TextForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Scale and resolution are kept as text and are converted with Val only when OK is
        ' pressed.
        TextBox.Text = StartUp.AppSettings.Defaults.FontText
        TextBox.Font = StartUp.AppSettings.Defaults.MyFont
        ScaleTextBox.Text = StartUp.AppSettings.Defaults.FontScale
        ResolutionTextBox.Text = StartUp.AppSettings.Defaults.FontResolution
    End Sub

    ''' <summary>
    ''' The values are saved on every close, including the close at the end of the OK handler, so
    ''' they carry over to the next time the form opens.
    ''' </summary>
    Private Sub TextForm_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        StartUp.AppSettings.Defaults.FontText = TextBox.Text
        StartUp.AppSettings.Defaults.MyFont = TextBox.Font
        StartUp.AppSettings.Defaults.FontScale = ScaleTextBox.Text
        StartUp.AppSettings.Defaults.FontResolution = ResolutionTextBox.Text
    End Sub
End Class
