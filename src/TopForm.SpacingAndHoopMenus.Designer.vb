Partial Class TopForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents PasteStichesToNewPathMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TextMenu As System.Windows.Forms.ToolStripButton
    Friend WithEvents NumberOfStiches As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ImageMenu As System.Windows.Forms.ToolStripButton
    Friend WithEvents PanMenu As System.Windows.Forms.ToolStripButton
    Friend WithEvents UnselectAllMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MakePointsHorizontalMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MakePointsVerticalMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SpaceSelectedPointsMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SpaceAllPointsMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SpaceSelectedPointsVerticalMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SpaceSelectPointsHorizontalMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SpaceSelectedPointsBothMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SpaceAllPointsVerticalMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SpaceAllPointsHorizontalMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SpaceAllPointsBothMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UnSelectAllMenuItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents SelectAllMenuItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AlignPointXYMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupMenu As System.Windows.Forms.ToolStripButton
    Friend WithEvents UnGroupMenu As System.Windows.Forms.ToolStripButton
    Friend WithEvents ScaleThisAmountMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ScaleThisAmountTextBox As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents AboutCenterClickHereWhenDoneMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HoopMainMenu As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents SetHoopMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SnapToHoopMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AlignCurveToGridMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StichPointsMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteAtSameLocationMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteAtMouseClickMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddHoleToolStripMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveHoleToolStripMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddEnpointToCurveMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TurnLineBeforeIntoCurveToolStripMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TurnCurveBeforeIntoLineToolStripMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SpaceCurvesEquallyMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SpaceCurveEquallyVerticalMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SpaceCurveEquallyHorizontalMenu As System.Windows.Forms.ToolStripMenuItem

End Class
