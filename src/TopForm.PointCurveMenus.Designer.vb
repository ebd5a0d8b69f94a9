Partial Class TopForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents LineMenu As System.Windows.Forms.ToolStripButton
    Friend WithEvents XPosStatusBar As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents YPosStatusBar As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents CurveMenu As System.Windows.Forms.ToolStripButton
    Friend WithEvents SelectMenu As System.Windows.Forms.ToolStripButton
    Friend WithEvents CloseUncloseMenu As System.Windows.Forms.ToolStripButton
    Friend WithEvents AddDelLinesCurvesMenu As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents AddCurveBeforeMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddLineBeforeMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteLineOrCurveBeforeMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MoveGraphicMenu As System.Windows.Forms.ToolStripButton
    Friend WithEvents ImportPESfileMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportDSTFileMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowHideMenu As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents StichLinesMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PathPointsMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowAllHandlesMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CurveOperationsMenu As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents MirrorCurveInXMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MirrorCurveInYMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PointMenu As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ModifyPointsMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AlignPointXMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AlignPointYMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReversePointOrderMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConstructionLinesMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents JoinCurvesMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SplitCurvesMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AlignCurvesXMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AlignCurvesYMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Rotate90Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Rotate180Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Rotate270Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RotateAtThisAngleMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RotateAngleTextBox As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents RotateClickHereWhenDoneButton As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MirrorPointInXMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MirrorPointInYMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AlignCurvesXYMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GridLinesMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteStichesToStichObjectMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyStichesMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
End Class
