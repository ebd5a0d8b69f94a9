Partial Class TopForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents SpaceCurveEquallyBothMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CreateLinearPatternFromSelectedObject As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CreateCircularPatternFromSelectedObjectMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PanToCenterMenu As System.Windows.Forms.ToolStripButton
    Friend WithEvents AddUnderlayMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveUnderlayMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator18 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents StitchStartStopMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator19 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MoveByDimensionMenu As System.Windows.Forms.ToolStripButton
    Friend WithEvents PasteStichesToNewPathAtSameLocationButton As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteStitchesToNewPathAtMouseClickMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UnselectMenu As System.Windows.Forms.ToolStripButton
    Friend WithEvents HandleIDsMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OffsetCurveMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents JumpStichesMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddGraphicMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveGraphicMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents QuadaFenWebsiteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddEndPointsTextBox As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents PickAPercentagePointOnCurveMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StitchSimulatorButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PasteStitchesToStitchPatternFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StitchDistanceGuideMarkerMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EngineeringModeMenu As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents AddFontToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditSelectedLetterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveEditsToSelectedLetterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OKIconMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContinueIconMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MirrorCurveAboutTwoPointsMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LineColumnMenu As System.Windows.Forms.ToolStripButton
    Friend WithEvents CurveColumnMenu As System.Windows.Forms.ToolStripButton
    Friend WithEvents InstallStitchPatternsLetteringFillPatternsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutOriginToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutOriginClickHereWhenReadyMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PickAPointOnCurveMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator20 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SnapOnIconMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SnapOffIconMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddLineAfterMenu As System.Windows.Forms.ToolStripMenuItem
End Class
