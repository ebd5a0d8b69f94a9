''' <summary>
''' A dialog for editing the hoop grid settings held in AppSettings, which stores every length in
''' tenths of a millimetre. This is why the multipliers are 10 for mm, 100 for cm and 254 for inches
''' (25.4 mm). On Load, UpdateDialog divides the stored values into the selected unit and fills the
''' text boxes. The preset buttons write fixed sizes straight into AppSettings and then call
''' UpdateDialog again. On close, UpdateVariables multiplies the text back into stored units and
''' asks the current document's canvas to redraw.
''' </summary>
Public Class HoopSettings
    ''' <summary>
    ''' Closing the form always commits whatever the text boxes hold, so there is no path that
    ''' discards edits.
    ''' </summary>
    Private Sub HoopSettings_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        UpdateVariables()
    End Sub

    Public Sub UpdateVariables()
        ' The multiplier stays 0 if Units matches none of the three cases, which would store 0 for
        ' every length below.
        Dim unitMultiplier As Single = 0

        ' The checked radio button overrides the stored Units, so the button decides which
        ' multiplier is used.
        If MillimetersRadioButton.Checked Then
            AppSettings.Grid.Units = UnitOfMeasurement.Millimeter
        End If

        If CentimetersRadioButton.Checked Then
            AppSettings.Grid.Units = UnitOfMeasurement.Centimeter
        End If

        If InchesRadioButton.Checked Then
            AppSettings.Grid.Units = UnitOfMeasurement.Inch
        End If

        ' For example, entering 7 with inches selected gives 7 × 254 = 1778, the width of the 5X7
        ' preset.
        Select Case AppSettings.Grid.Units
            Case UnitOfMeasurement.Millimeter
                unitMultiplier = 10
            Case UnitOfMeasurement.Centimeter
                unitMultiplier = 100
            Case UnitOfMeasurement.Inch
                unitMultiplier = 254
        End Select

        ' Val reads leading numeric text with a period as the decimal point and returns 0 for text
        ' that is not numeric. For example, "12abc" gives 12. This matches the InvariantCulture
        ' formatting that UpdateDialog writes.
        AppSettings.Grid.Height = Val(HeightTextBox.Text) * unitMultiplier
        AppSettings.Grid.Width = Val(WidthTextBox.Text) * unitMultiplier
        AppSettings.Grid.MajorDivision = Val(MajorDivisionTextBox.Text) * unitMultiplier
        AppSettings.Grid.MinorDivision = Val(MinorDivisionTextBox.Text) * unitMultiplier
        AppSettings.Grid.MinorDivision = Val(MinorDivisionTextBox.Text) * unitMultiplier
        AppSettings.Grid.SnapDistance = Val(SnapDistanceTextBox.Text) * unitMultiplier
        AppSettings.Defaults.StitchDistanceGuideMarker = Val(StitchDistanceGuideMarkerTextBox.Text) * unitMultiplier

        ' Any exception from the canvas refresh is swallowed, so the settings stored above are
        ' kept even if the redraw fails.
        Try
            ' The flag is set before RedrawJustObjects so that this call also rebuilds the grid
            ' thumbnail.
            MyNewCurrentDocument.MyCanvasControl.UpdateThumbnailGrid = True
            MyNewCurrentDocument.MyCanvasControl.RedrawJustObjects()
        Catch ex As Exception

        End Try

    End Sub

    Private Sub HoopSettings_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        UpdateDialog()
    End Sub

    ''' <summary>
    ''' Reverses UpdateVariables by dividing by the same multiplier. For example, a stored height of
    ''' 1270 shown in inches is 5.
    ''' </summary>
    Public Sub UpdateDialog()
        ' If no case matches, the divisions are by 0 and the boxes show Infinity or NaN.
        Dim unitMultiplier As Single = 0

        Select Case AppSettings.Grid.Units
            Case UnitOfMeasurement.Millimeter
                ' Setting Checked from code does not raise the Click handlers below, and Units
                ' already matches here anyway.
                MillimetersRadioButton.Checked = True
                unitMultiplier = 10
            Case UnitOfMeasurement.Centimeter
                CentimetersRadioButton.Checked = True
                unitMultiplier = 100
            Case UnitOfMeasurement.Inch
                InchesRadioButton.Checked = True
                unitMultiplier = 254
        End Select

        HeightTextBox.Text = (AppSettings.Grid.Height / unitMultiplier).ToString(Globalization.CultureInfo.InvariantCulture)
        WidthTextBox.Text = (AppSettings.Grid.Width / unitMultiplier).ToString(Globalization.CultureInfo.InvariantCulture)
        MajorDivisionTextBox.Text = (AppSettings.Grid.MajorDivision / unitMultiplier).ToString(Globalization.CultureInfo.InvariantCulture)
        MinorDivisionTextBox.Text = (AppSettings.Grid.MinorDivision / unitMultiplier).ToString(Globalization.CultureInfo.InvariantCulture)
        SnapDistanceTextBox.Text = (AppSettings.Grid.SnapDistance / unitMultiplier).ToString(Globalization.CultureInfo.InvariantCulture)
        StitchDistanceGuideMarkerTextBox.Text = (AppSettings.Defaults.StitchDistanceGuideMarker / unitMultiplier).ToString(Globalization.CultureInfo.InvariantCulture)
    End Sub

    ''' <summary>
    ''' Switches only away from inches, so a centimetre choice survives. A metric preset height of
    ''' 1200 would then show as 12.
    ''' </summary>
    Public Sub SetToMetric()
        If InchesRadioButton.Checked Then
            MillimetersRadioButton.Checked = True
            AppSettings.Grid.Units = UnitOfMeasurement.Millimeter
        End If
    End Sub

    ''' <summary>
    ''' Any metric selection is switched to inches, and Units is kept in step with the button.
    ''' </summary>
    Public Sub SetToEnglish()
        If Not InchesRadioButton.Checked Then
            InchesRadioButton.Checked = True
            AppSettings.Grid.Units = UnitOfMeasurement.Inch
        End If
    End Sub

    ''' <summary>
    ''' Metric preset values are in tenths of a millimetre: 1200 is 120 mm, 100 is a 10 mm major
    ''' division and 10 is 1 mm. The presets leave StitchDistanceGuideMarker unchanged.
    ''' </summary>
    Private Sub Hoop120X120Button_Click(sender As Object, e As EventArgs) Handles Hoop120X120Button.Click
        SetToMetric()
        AppSettings.Grid.Height = 1200
        AppSettings.Grid.Width = 1200
        AppSettings.Grid.MajorDivision = 100
        AppSettings.Grid.MinorDivision = 10
        AppSettings.Grid.SnapDistance = 10
        UpdateDialog()
    End Sub

    Private Sub Hoop360X350Button_Click(sender As Object, e As EventArgs) Handles Hoop360X350Button.Click
        SetToMetric()
        AppSettings.Grid.Height = 3600
        AppSettings.Grid.Width = 3500
        AppSettings.Grid.MajorDivision = 100
        AppSettings.Grid.MinorDivision = 10
        AppSettings.Grid.SnapDistance = 10
        UpdateDialog()
    End Sub

    Private Sub Hoop360X200Button_Click(sender As Object, e As EventArgs) Handles Hoop360X200Button.Click
        SetToMetric()
        AppSettings.Grid.Height = 3600
        AppSettings.Grid.Width = 2000
        AppSettings.Grid.MajorDivision = 100
        AppSettings.Grid.MinorDivision = 10
        AppSettings.Grid.SnapDistance = 10
        UpdateDialog()
    End Sub

    Private Sub Hoop260X200Button_Click(sender As Object, e As EventArgs) Handles Hoop260X200Button.Click
        SetToMetric()
        AppSettings.Grid.Height = 2600
        AppSettings.Grid.Width = 2000
        AppSettings.Grid.MajorDivision = 100
        AppSettings.Grid.MinorDivision = 10
        AppSettings.Grid.SnapDistance = 10
        UpdateDialog()
    End Sub

    Private Sub Hoop260X150Button_Click(sender As Object, e As EventArgs) Handles Hoop260X150Button.Click
        SetToMetric()
        AppSettings.Grid.Height = 2600
        AppSettings.Grid.Width = 1500
        AppSettings.Grid.MajorDivision = 100
        AppSettings.Grid.MinorDivision = 10
        AppSettings.Grid.SnapDistance = 10
        UpdateDialog()
    End Sub

    ''' <summary>
    ''' Inch preset values: 1270 is 5 in and 1778 is 7 in, while 63.5 is 1/4 in and 15.875 is 1/16
    ''' in for the divisions and snap.
    ''' </summary>
    Private Sub Hoop5X7Button_Click(sender As Object, e As EventArgs) Handles Hoop5X7Button.Click
        SetToEnglish()
        AppSettings.Grid.Height = 1270
        AppSettings.Grid.Width = 1778
        AppSettings.Grid.MajorDivision = 63.5
        AppSettings.Grid.MinorDivision = 15.875
        AppSettings.Grid.SnapDistance = 15.875
        UpdateDialog()
    End Sub

    Private Sub Hoop4X4Button_Click(sender As Object, e As EventArgs) Handles Hoop4X4Button.Click
        SetToEnglish()
        AppSettings.Grid.Height = 1016
        AppSettings.Grid.Width = 1016
        AppSettings.Grid.MajorDivision = 63.5
        AppSettings.Grid.MinorDivision = 15.875
        AppSettings.Grid.SnapDistance = 15.875
        UpdateDialog()
    End Sub

    Private Sub Hoop2X2Button_Click(sender As Object, e As EventArgs) Handles Hoop2X2Button.Click
        SetToEnglish()
        AppSettings.Grid.Height = 508
        AppSettings.Grid.Width = 508
        AppSettings.Grid.MajorDivision = 63.5
        AppSettings.Grid.MinorDivision = 15.875
        AppSettings.Grid.SnapDistance = 15.875
        UpdateDialog()
    End Sub

    ''' <summary>
    ''' Changes the unit at once without rescaling the text boxes, so their numbers are read in the
    ''' new unit on close. For example, 120 typed as mm then switched to cm is stored as 12000.
    ''' </summary>
    Private Sub MillimetersRadioButton_Click(sender As Object, e As EventArgs) Handles MillimetersRadioButton.Click
        AppSettings.Grid.Units = UnitOfMeasurement.Millimeter
    End Sub

    Private Sub CentimetersRadioButton_Click(sender As Object, e As EventArgs) Handles CentimetersRadioButton.Click
        AppSettings.Grid.Units = UnitOfMeasurement.Centimeter
    End Sub

    Private Sub InchesRadioButton_Click(sender As Object, e As EventArgs) Handles InchesRadioButton.Click
        AppSettings.Grid.Units = UnitOfMeasurement.Inch
    End Sub

End Class
