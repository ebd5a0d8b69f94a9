Partial Class TopForm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TopForm))
        Me.MenuStrip = New System.Windows.Forms.MenuStrip()
        Me.FileMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportPESfileMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportSVGFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InstallStitchPatternsLetteringFillPatternsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.SaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportDSTFileMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.PrintToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintPreviewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintSetupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.UndoMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.RedoMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.CutMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteAtSameLocationMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteAtMouseClickMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.CopyStichesMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteStichesToStichObjectMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteStitchesToStitchPatternFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteStichesToNewPathMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteStichesToNewPathAtSameLocationButton = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteStitchesToNewPathAtMouseClickMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.SelectAllMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.UnselectAllMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolBarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusBarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WindowsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewWindowMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.CascadeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TileVerticalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TileHorizontalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CloseAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ArrangeIconsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContentsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.QuadaFenWebsiteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.QuadaFenFacebookPageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.QuadaFenTwitterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.QuadaFenStoreToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip = New System.Windows.Forms.ToolStrip()
        Me.NewButton = New System.Windows.Forms.ToolStripButton()
        Me.OpenMenuItem = New System.Windows.Forms.ToolStripButton()
        Me.SaveToolMenuItem = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.PrintMenuItem = New System.Windows.Forms.ToolStripButton()
        Me.PrintPreviewMenu = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ZoomOutMenu = New System.Windows.Forms.ToolStripButton()
        Me.ZoomTextBox = New System.Windows.Forms.ToolStripTextBox()
        Me.ZoomInMenu = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.StitchSimulatorButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.UnSelectAllMenuItem = New System.Windows.Forms.ToolStripButton()
        Me.SelectAllMenuItem = New System.Windows.Forms.ToolStripButton()
        Me.UnselectMenu = New System.Windows.Forms.ToolStripButton()
        Me.SelectMenu = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.LineMenu = New System.Windows.Forms.ToolStripButton()
        Me.CurveMenu = New System.Windows.Forms.ToolStripButton()
        Me.LineColumnMenu = New System.Windows.Forms.ToolStripButton()
        Me.CurveColumnMenu = New System.Windows.Forms.ToolStripButton()
        Me.TextMenu = New System.Windows.Forms.ToolStripButton()
        Me.ImageMenu = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.CloseUncloseMenu = New System.Windows.Forms.ToolStripButton()
        Me.PointMenu = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ModifyPointsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlignPointXMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlignPointYMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlignPointXYMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlignPointToGridMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.MirrorPointInXMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.MirrorPointInYMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReversePointOrderMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.MakePointsHorizontalMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.MakePointsVerticalMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpaceSelectedPointsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpaceSelectedPointsVerticalMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpaceSelectPointsHorizontalMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpaceSelectedPointsBothMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpaceAllPointsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpaceAllPointsVerticalMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpaceAllPointsHorizontalMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpaceAllPointsBothMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.CurveOperationsMenu = New System.Windows.Forms.ToolStripDropDownButton()
        Me.AlignCurvesXMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlignCurvesYMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlignCurvesXYMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlignCurveToGridMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpaceCurvesEquallyMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpaceCurveEquallyVerticalMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpaceCurveEquallyHorizontalMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpaceCurveEquallyBothMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.MirrorCurveInXMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.MirrorCurveInYMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.MirrorCurveAboutTwoPointsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.Rotate90Menu = New System.Windows.Forms.ToolStripMenuItem()
        Me.Rotate180Menu = New System.Windows.Forms.ToolStripMenuItem()
        Me.Rotate270Menu = New System.Windows.Forms.ToolStripMenuItem()
        Me.RotateAtThisAngleMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.RotateAngleTextBox = New System.Windows.Forms.ToolStripTextBox()
        Me.RotateClickHereWhenDoneButton = New System.Windows.Forms.ToolStripMenuItem()
        Me.FreeRotateMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SwapInsideOutsideSatinLineMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddDelLinesCurvesMenu = New System.Windows.Forms.ToolStripDropDownButton()
        Me.AddLineBeforeMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddLineAfterMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddCurveBeforeMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddCurveAfterMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.DeleteLineOrCurveBeforeMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddEnpointToCurveMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddEndPointsTextBox = New System.Windows.Forms.ToolStripTextBox()
        Me.PickAPercentagePointOnCurveMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PickAPointOnCurveMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.TurnLineBeforeIntoCurveToolStripMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.TurnCurveBeforeIntoLineToolStripMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.JoinCurvesMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SplitCurvesMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.OffsetCurveMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.CreateLinearPatternFromSelectedObject = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreateCircularPatternFromSelectedObjectMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.AddHoleToolStripMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveHoleToolStripMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddGraphicMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveGraphicMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.AddUnderlayMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveUnderlayMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.ScaleThisAmountMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ScaleThisAmountTextBox = New System.Windows.Forms.ToolStripTextBox()
        Me.AboutCenterClickHereWhenDoneMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutOriginClickHereWhenReadyMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ScaleUsingTwoPointsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.MoveGraphicMenu = New System.Windows.Forms.ToolStripButton()
        Me.MoveByDimensionMenu = New System.Windows.Forms.ToolStripButton()
        Me.PanMenu = New System.Windows.Forms.ToolStripButton()
        Me.PanToCenterMenu = New System.Windows.Forms.ToolStripButton()
        Me.ShowHideMenu = New System.Windows.Forms.ToolStripSplitButton()
        Me.StichLinesMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.StichPointsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.PathPointsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowAllHandlesMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConstructionLinesMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.GridLinesMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.StitchStartStopMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.HandleIDsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.JumpStichesMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.StitchDistanceGuideMarkerMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.RulerMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.GroupMenu = New System.Windows.Forms.ToolStripButton()
        Me.UnGroupMenu = New System.Windows.Forms.ToolStripButton()
        Me.HoopMainMenu = New System.Windows.Forms.ToolStripDropDownButton()
        Me.SetHoopMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SnapToHoopMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.DeleteButtonMenu = New System.Windows.Forms.ToolStripButton()
        Me.EngineeringModeMenu = New System.Windows.Forms.ToolStripDropDownButton()
        Me.AddFontToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditSelectedLetterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveEditsToSelectedLetterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CleanLettersOfMultipleChildObjectsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddLockToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetEndOffsetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetAddStichesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OKIconMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContinueIconMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SnapOnIconMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SnapOffIconMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.InstructionStatusBar = New System.Windows.Forms.ToolStripStatusLabel()
        Me.NumberOfStiches = New System.Windows.Forms.ToolStripStatusLabel()
        Me.XPosStatusBar = New System.Windows.Forms.ToolStripStatusLabel()
        Me.YPosStatusBar = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.MenuStrip.SuspendLayout()
        Me.ToolStrip.SuspendLayout()
        Me.StatusStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip
        '
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenu, Me.EditMenu, Me.ViewMenu, Me.WindowsMenu, Me.HelpMenu})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.MdiWindowListItem = Me.WindowsMenu
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Size = New System.Drawing.Size(1024, 24)
        Me.MenuStrip.TabIndex = 5
        Me.MenuStrip.Text = "MenuStrip"
        '
        'FileMenu
        '
        Me.FileMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewMenu, Me.OpenToolStripMenuItem, Me.ImportPESfileMenuItem, Me.ImportSVGFileToolStripMenuItem, Me.InstallStitchPatternsLetteringFillPatternsToolStripMenuItem, Me.ToolStripSeparator3, Me.SaveToolStripMenuItem, Me.SaveAsToolStripMenuItem, Me.ExportDSTFileMenuItem, Me.ToolStripSeparator4, Me.PrintToolStripMenuItem, Me.PrintPreviewToolStripMenuItem, Me.PrintSetupToolStripMenuItem, Me.ToolStripSeparator5, Me.ExitToolStripMenuItem})
        Me.FileMenu.ImageTransparentColor = System.Drawing.SystemColors.ActiveBorder
        Me.FileMenu.Name = "FileMenu"
        Me.FileMenu.Size = New System.Drawing.Size(37, 20)
        Me.FileMenu.Text = "&File"
        '
        'NewMenu
        '
        Me.NewMenu.Image = CType(resources.GetObject("NewMenu.Image"), System.Drawing.Image)
        Me.NewMenu.ImageTransparentColor = System.Drawing.Color.Black
        Me.NewMenu.Name = "NewMenu"
        Me.NewMenu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.NewMenu.Size = New System.Drawing.Size(245, 22)
        Me.NewMenu.Text = "&New"
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.Image = CType(resources.GetObject("OpenToolStripMenuItem.Image"), System.Drawing.Image)
        Me.OpenToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.OpenToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.OpenToolStripMenuItem.Text = "&Open"
        '
        'ImportPESfileMenuItem
        '
        Me.ImportPESfileMenuItem.Name = "ImportPESfileMenuItem"
        Me.ImportPESfileMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.ImportPESfileMenuItem.Text = "Import PES file"
        '
        'ImportSVGFileToolStripMenuItem
        '
        Me.ImportSVGFileToolStripMenuItem.Name = "ImportSVGFileToolStripMenuItem"
        Me.ImportSVGFileToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.ImportSVGFileToolStripMenuItem.Text = "Import SVG file"
        '
        'InstallStitchPatternsLetteringFillPatternsToolStripMenuItem
        '
        Me.InstallStitchPatternsLetteringFillPatternsToolStripMenuItem.Name = "InstallStitchPatternsLetteringFillPatternsToolStripMenuItem"
        Me.InstallStitchPatternsLetteringFillPatternsToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.InstallStitchPatternsLetteringFillPatternsToolStripMenuItem.Text = "Install Lettering and Pattern Files"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(242, 6)
        '
        'SaveToolStripMenuItem
        '
        Me.SaveToolStripMenuItem.Image = CType(resources.GetObject("SaveToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SaveToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.SaveToolStripMenuItem.Name = "SaveToolStripMenuItem"
        Me.SaveToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.SaveToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.SaveToolStripMenuItem.Text = "&Save"
        '
        'SaveAsToolStripMenuItem
        '
        Me.SaveAsToolStripMenuItem.Name = "SaveAsToolStripMenuItem"
        Me.SaveAsToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.SaveAsToolStripMenuItem.Text = "Save &As"
        '
        'ExportDSTFileMenuItem
        '
        Me.ExportDSTFileMenuItem.Name = "ExportDSTFileMenuItem"
        Me.ExportDSTFileMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.ExportDSTFileMenuItem.Text = "Export DST file"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(242, 6)
        '
        'PrintToolStripMenuItem
        '
        Me.PrintToolStripMenuItem.Image = CType(resources.GetObject("PrintToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PrintToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.PrintToolStripMenuItem.Name = "PrintToolStripMenuItem"
        Me.PrintToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.PrintToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.PrintToolStripMenuItem.Text = "&Print"
        '
        'PrintPreviewToolStripMenuItem
        '
        Me.PrintPreviewToolStripMenuItem.Image = CType(resources.GetObject("PrintPreviewToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PrintPreviewToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.PrintPreviewToolStripMenuItem.Name = "PrintPreviewToolStripMenuItem"
        Me.PrintPreviewToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.PrintPreviewToolStripMenuItem.Text = "Print Pre&view"
        '
        'PrintSetupToolStripMenuItem
        '
        Me.PrintSetupToolStripMenuItem.Name = "PrintSetupToolStripMenuItem"
        Me.PrintSetupToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.PrintSetupToolStripMenuItem.Text = "Print Setup"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(242, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.ExitToolStripMenuItem.Text = "E&xit"
        '
        'EditMenu
        '
        Me.EditMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UndoMenu, Me.RedoMenu, Me.ToolStripSeparator6, Me.CutMenu, Me.CopyMenu, Me.PasteMenu, Me.PasteAtSameLocationMenuItem, Me.PasteAtMouseClickMenuItem, Me.ToolStripSeparator7, Me.CopyStichesMenu, Me.PasteStichesToStichObjectMenu, Me.PasteStitchesToStitchPatternFileToolStripMenuItem, Me.PasteStichesToNewPathMenu, Me.PasteStichesToNewPathAtSameLocationButton, Me.PasteStitchesToNewPathAtMouseClickMenu, Me.ToolStripSeparator10, Me.SelectAllMenu, Me.UnselectAllMenu})
        Me.EditMenu.Name = "EditMenu"
        Me.EditMenu.Size = New System.Drawing.Size(39, 20)
        Me.EditMenu.Text = "&Edit"
        '
        'UndoMenu
        '
        Me.UndoMenu.Image = CType(resources.GetObject("UndoMenu.Image"), System.Drawing.Image)
        Me.UndoMenu.ImageTransparentColor = System.Drawing.Color.Black
        Me.UndoMenu.Name = "UndoMenu"
        Me.UndoMenu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.UndoMenu.Size = New System.Drawing.Size(308, 22)
        Me.UndoMenu.Text = "&Undo"
        '
        'RedoMenu
        '
        Me.RedoMenu.Image = CType(resources.GetObject("RedoMenu.Image"), System.Drawing.Image)
        Me.RedoMenu.ImageTransparentColor = System.Drawing.Color.Black
        Me.RedoMenu.Name = "RedoMenu"
        Me.RedoMenu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Y), System.Windows.Forms.Keys)
        Me.RedoMenu.Size = New System.Drawing.Size(308, 22)
        Me.RedoMenu.Text = "&Redo"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(305, 6)
        '
        'CutMenu
        '
        Me.CutMenu.Image = CType(resources.GetObject("CutMenu.Image"), System.Drawing.Image)
        Me.CutMenu.ImageTransparentColor = System.Drawing.Color.Black
        Me.CutMenu.Name = "CutMenu"
        Me.CutMenu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.CutMenu.Size = New System.Drawing.Size(308, 22)
        Me.CutMenu.Text = "Cu&t"
        '
        'CopyMenu
        '
        Me.CopyMenu.Image = CType(resources.GetObject("CopyMenu.Image"), System.Drawing.Image)
        Me.CopyMenu.ImageTransparentColor = System.Drawing.Color.Black
        Me.CopyMenu.Name = "CopyMenu"
        Me.CopyMenu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.CopyMenu.Size = New System.Drawing.Size(308, 22)
        Me.CopyMenu.Text = "&Copy"
        '
        'PasteMenu
        '
        Me.PasteMenu.Image = CType(resources.GetObject("PasteMenu.Image"), System.Drawing.Image)
        Me.PasteMenu.ImageTransparentColor = System.Drawing.Color.Black
        Me.PasteMenu.Name = "PasteMenu"
        Me.PasteMenu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.PasteMenu.Size = New System.Drawing.Size(308, 22)
        Me.PasteMenu.Text = "&Paste"
        '
        'PasteAtSameLocationMenuItem
        '
        Me.PasteAtSameLocationMenuItem.Image = CType(resources.GetObject("PasteAtSameLocationMenuItem.Image"), System.Drawing.Image)
        Me.PasteAtSameLocationMenuItem.Name = "PasteAtSameLocationMenuItem"
        Me.PasteAtSameLocationMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.PasteAtSameLocationMenuItem.Size = New System.Drawing.Size(308, 22)
        Me.PasteAtSameLocationMenuItem.Text = "Paste at Same Location"
        '
        'PasteAtMouseClickMenuItem
        '
        Me.PasteAtMouseClickMenuItem.Image = CType(resources.GetObject("PasteAtMouseClickMenuItem.Image"), System.Drawing.Image)
        Me.PasteAtMouseClickMenuItem.Name = "PasteAtMouseClickMenuItem"
        Me.PasteAtMouseClickMenuItem.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.PasteAtMouseClickMenuItem.Size = New System.Drawing.Size(308, 22)
        Me.PasteAtMouseClickMenuItem.Text = "Paste at Mouse Click"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(305, 6)
        '
        'CopyStichesMenu
        '
        Me.CopyStichesMenu.Image = CType(resources.GetObject("CopyStichesMenu.Image"), System.Drawing.Image)
        Me.CopyStichesMenu.Name = "CopyStichesMenu"
        Me.CopyStichesMenu.Size = New System.Drawing.Size(308, 22)
        Me.CopyStichesMenu.Text = "Copy Stitches"
        '
        'PasteStichesToStichObjectMenu
        '
        Me.PasteStichesToStichObjectMenu.Image = CType(resources.GetObject("PasteStichesToStichObjectMenu.Image"), System.Drawing.Image)
        Me.PasteStichesToStichObjectMenu.Name = "PasteStichesToStichObjectMenu"
        Me.PasteStichesToStichObjectMenu.Size = New System.Drawing.Size(308, 22)
        Me.PasteStichesToStichObjectMenu.Text = "Paste Stitches to Stitch Pattern"
        '
        'PasteStitchesToStitchPatternFileToolStripMenuItem
        '
        Me.PasteStitchesToStitchPatternFileToolStripMenuItem.Image = CType(resources.GetObject("PasteStitchesToStitchPatternFileToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PasteStitchesToStitchPatternFileToolStripMenuItem.Name = "PasteStitchesToStitchPatternFileToolStripMenuItem"
        Me.PasteStitchesToStitchPatternFileToolStripMenuItem.Size = New System.Drawing.Size(308, 22)
        Me.PasteStitchesToStitchPatternFileToolStripMenuItem.Text = "Paste Stitches to Stitch Pattern File"
        '
        'PasteStichesToNewPathMenu
        '
        Me.PasteStichesToNewPathMenu.Image = CType(resources.GetObject("PasteStichesToNewPathMenu.Image"), System.Drawing.Image)
        Me.PasteStichesToNewPathMenu.Name = "PasteStichesToNewPathMenu"
        Me.PasteStichesToNewPathMenu.Size = New System.Drawing.Size(308, 22)
        Me.PasteStichesToNewPathMenu.Text = "Paste Stitches to New Path"
        '
        'PasteStichesToNewPathAtSameLocationButton
        '
        Me.PasteStichesToNewPathAtSameLocationButton.Image = CType(resources.GetObject("PasteStichesToNewPathAtSameLocationButton.Image"), System.Drawing.Image)
        Me.PasteStichesToNewPathAtSameLocationButton.Name = "PasteStichesToNewPathAtSameLocationButton"
        Me.PasteStichesToNewPathAtSameLocationButton.Size = New System.Drawing.Size(308, 22)
        Me.PasteStichesToNewPathAtSameLocationButton.Text = "Paste Stitches to New Path at Same Location"
        '
        'PasteStitchesToNewPathAtMouseClickMenu
        '
        Me.PasteStitchesToNewPathAtMouseClickMenu.Image = CType(resources.GetObject("PasteStitchesToNewPathAtMouseClickMenu.Image"), System.Drawing.Image)
        Me.PasteStitchesToNewPathAtMouseClickMenu.Name = "PasteStitchesToNewPathAtMouseClickMenu"
        Me.PasteStitchesToNewPathAtMouseClickMenu.Size = New System.Drawing.Size(308, 22)
        Me.PasteStitchesToNewPathAtMouseClickMenu.Text = "Paste Stitches to New Path at Mouse Click"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(305, 6)
        '
        'SelectAllMenu
        '
        Me.SelectAllMenu.Image = CType(resources.GetObject("SelectAllMenu.Image"), System.Drawing.Image)
        Me.SelectAllMenu.Name = "SelectAllMenu"
        Me.SelectAllMenu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.SelectAllMenu.Size = New System.Drawing.Size(308, 22)
        Me.SelectAllMenu.Text = "Select &All"
        '
        'UnselectAllMenu
        '
        Me.UnselectAllMenu.Image = CType(resources.GetObject("UnselectAllMenu.Image"), System.Drawing.Image)
        Me.UnselectAllMenu.Name = "UnselectAllMenu"
        Me.UnselectAllMenu.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.UnselectAllMenu.Size = New System.Drawing.Size(308, 22)
        Me.UnselectAllMenu.Text = "Unselect All"
        '
        'ViewMenu
        '
        Me.ViewMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolBarToolStripMenuItem, Me.StatusBarToolStripMenuItem})
        Me.ViewMenu.Name = "ViewMenu"
        Me.ViewMenu.Size = New System.Drawing.Size(44, 20)
        Me.ViewMenu.Text = "&View"
        '
        'ToolBarToolStripMenuItem
        '
        Me.ToolBarToolStripMenuItem.Checked = True
        Me.ToolBarToolStripMenuItem.CheckOnClick = True
        Me.ToolBarToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ToolBarToolStripMenuItem.Name = "ToolBarToolStripMenuItem"
        Me.ToolBarToolStripMenuItem.Size = New System.Drawing.Size(126, 22)
        Me.ToolBarToolStripMenuItem.Text = "&Toolbar"
        '
        'StatusBarToolStripMenuItem
        '
        Me.StatusBarToolStripMenuItem.Checked = True
        Me.StatusBarToolStripMenuItem.CheckOnClick = True
        Me.StatusBarToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.StatusBarToolStripMenuItem.Name = "StatusBarToolStripMenuItem"
        Me.StatusBarToolStripMenuItem.Size = New System.Drawing.Size(126, 22)
        Me.StatusBarToolStripMenuItem.Text = "&Status Bar"
        '
        'WindowsMenu
        '
        Me.WindowsMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewWindowMenu, Me.CascadeToolStripMenuItem, Me.TileVerticalToolStripMenuItem, Me.TileHorizontalToolStripMenuItem, Me.CloseAllToolStripMenuItem, Me.ArrangeIconsToolStripMenuItem})
        Me.WindowsMenu.Name = "WindowsMenu"
        Me.WindowsMenu.Size = New System.Drawing.Size(68, 20)
        Me.WindowsMenu.Text = "&Windows"
        '
        'NewWindowMenu
        '
        Me.NewWindowMenu.Name = "NewWindowMenu"
        Me.NewWindowMenu.Size = New System.Drawing.Size(151, 22)
        Me.NewWindowMenu.Text = "&New Window"
        '
        'CascadeToolStripMenuItem
        '
        Me.CascadeToolStripMenuItem.Name = "CascadeToolStripMenuItem"
        Me.CascadeToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.CascadeToolStripMenuItem.Text = "&Cascade"
        '
        'TileVerticalToolStripMenuItem
        '
        Me.TileVerticalToolStripMenuItem.Name = "TileVerticalToolStripMenuItem"
        Me.TileVerticalToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.TileVerticalToolStripMenuItem.Text = "Tile &Vertical"
        '
        'TileHorizontalToolStripMenuItem
        '
        Me.TileHorizontalToolStripMenuItem.Name = "TileHorizontalToolStripMenuItem"
        Me.TileHorizontalToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.TileHorizontalToolStripMenuItem.Text = "Tile &Horizontal"
        '
        'CloseAllToolStripMenuItem
        '
        Me.CloseAllToolStripMenuItem.Name = "CloseAllToolStripMenuItem"
        Me.CloseAllToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.CloseAllToolStripMenuItem.Text = "C&lose All"
        '
        'ArrangeIconsToolStripMenuItem
        '
        Me.ArrangeIconsToolStripMenuItem.Name = "ArrangeIconsToolStripMenuItem"
        Me.ArrangeIconsToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.ArrangeIconsToolStripMenuItem.Text = "&Arrange Icons"
        '
        'HelpMenu
        '
        Me.HelpMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutToolStripMenuItem, Me.ContentsToolStripMenuItem, Me.QuadaFenWebsiteToolStripMenuItem, Me.QuadaFenFacebookPageToolStripMenuItem, Me.QuadaFenTwitterToolStripMenuItem, Me.QuadaFenStoreToolStripMenuItem})
        Me.HelpMenu.Name = "HelpMenu"
        Me.HelpMenu.Size = New System.Drawing.Size(44, 20)
        Me.HelpMenu.Text = "&Help"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(251, 22)
        Me.AboutToolStripMenuItem.Text = "&About ..."
        '
        'ContentsToolStripMenuItem
        '
        Me.ContentsToolStripMenuItem.Name = "ContentsToolStripMenuItem"
        Me.ContentsToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F1), System.Windows.Forms.Keys)
        Me.ContentsToolStripMenuItem.Size = New System.Drawing.Size(251, 22)
        Me.ContentsToolStripMenuItem.Text = "Help Videos on YouTube"
        '
        'QuadaFenWebsiteToolStripMenuItem
        '
        Me.QuadaFenWebsiteToolStripMenuItem.Name = "QuadaFenWebsiteToolStripMenuItem"
        Me.QuadaFenWebsiteToolStripMenuItem.Size = New System.Drawing.Size(251, 22)
        Me.QuadaFenWebsiteToolStripMenuItem.Text = "QuadaFen Website"
        '
        'QuadaFenFacebookPageToolStripMenuItem
        '
        Me.QuadaFenFacebookPageToolStripMenuItem.Name = "QuadaFenFacebookPageToolStripMenuItem"
        Me.QuadaFenFacebookPageToolStripMenuItem.Size = New System.Drawing.Size(251, 22)
        Me.QuadaFenFacebookPageToolStripMenuItem.Text = "QuadaFen Facebook"
        '
        'QuadaFenTwitterToolStripMenuItem
        '
        Me.QuadaFenTwitterToolStripMenuItem.Name = "QuadaFenTwitterToolStripMenuItem"
        Me.QuadaFenTwitterToolStripMenuItem.Size = New System.Drawing.Size(251, 22)
        Me.QuadaFenTwitterToolStripMenuItem.Text = "QuadaFen Twitter"
        '
        'QuadaFenStoreToolStripMenuItem
        '
        Me.QuadaFenStoreToolStripMenuItem.Name = "QuadaFenStoreToolStripMenuItem"
        Me.QuadaFenStoreToolStripMenuItem.Size = New System.Drawing.Size(251, 22)
        Me.QuadaFenStoreToolStripMenuItem.Text = "QuadaFen Store"
        '
        'ToolStrip
        '
        Me.ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewButton, Me.OpenMenuItem, Me.SaveToolMenuItem, Me.ToolStripSeparator1, Me.PrintMenuItem, Me.PrintPreviewMenu, Me.ToolStripSeparator2, Me.ZoomOutMenu, Me.ZoomTextBox, Me.ZoomInMenu, Me.ToolStripSeparator9, Me.StitchSimulatorButton, Me.ToolStripSeparator8, Me.UnSelectAllMenuItem, Me.SelectAllMenuItem, Me.UnselectMenu, Me.SelectMenu, Me.ToolStripSeparator13, Me.LineMenu, Me.CurveMenu, Me.LineColumnMenu, Me.CurveColumnMenu, Me.TextMenu, Me.ImageMenu, Me.ToolStripSeparator12, Me.CloseUncloseMenu, Me.PointMenu, Me.CurveOperationsMenu, Me.AddDelLinesCurvesMenu, Me.ToolStripSeparator14, Me.MoveGraphicMenu, Me.MoveByDimensionMenu, Me.PanMenu, Me.PanToCenterMenu, Me.ShowHideMenu, Me.ToolStripSeparator11, Me.GroupMenu, Me.UnGroupMenu, Me.HoopMainMenu, Me.ToolStripSeparator19, Me.DeleteButtonMenu, Me.EngineeringModeMenu})
        Me.ToolStrip.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.Size = New System.Drawing.Size(1024, 25)
        Me.ToolStrip.TabIndex = 6
        Me.ToolStrip.Text = "ToolStrip"
        '
        'NewButton
        '
        Me.NewButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.NewButton.Image = CType(resources.GetObject("NewButton.Image"), System.Drawing.Image)
        Me.NewButton.ImageTransparentColor = System.Drawing.Color.Black
        Me.NewButton.Name = "NewButton"
        Me.NewButton.Size = New System.Drawing.Size(23, 22)
        Me.NewButton.Text = "New"
        '
        'OpenMenuItem
        '
        Me.OpenMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.OpenMenuItem.Image = CType(resources.GetObject("OpenMenuItem.Image"), System.Drawing.Image)
        Me.OpenMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.OpenMenuItem.Name = "OpenMenuItem"
        Me.OpenMenuItem.Size = New System.Drawing.Size(23, 22)
        Me.OpenMenuItem.Text = "Open"
        '
        'SaveToolMenuItem
        '
        Me.SaveToolMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SaveToolMenuItem.Image = CType(resources.GetObject("SaveToolMenuItem.Image"), System.Drawing.Image)
        Me.SaveToolMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.SaveToolMenuItem.Name = "SaveToolMenuItem"
        Me.SaveToolMenuItem.Size = New System.Drawing.Size(23, 22)
        Me.SaveToolMenuItem.Text = "Save"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'PrintMenuItem
        '
        Me.PrintMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PrintMenuItem.Image = CType(resources.GetObject("PrintMenuItem.Image"), System.Drawing.Image)
        Me.PrintMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.PrintMenuItem.Name = "PrintMenuItem"
        Me.PrintMenuItem.Size = New System.Drawing.Size(23, 22)
        Me.PrintMenuItem.Text = "Print"
        '
        'PrintPreviewMenu
        '
        Me.PrintPreviewMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PrintPreviewMenu.Image = CType(resources.GetObject("PrintPreviewMenu.Image"), System.Drawing.Image)
        Me.PrintPreviewMenu.ImageTransparentColor = System.Drawing.Color.Black
        Me.PrintPreviewMenu.Name = "PrintPreviewMenu"
        Me.PrintPreviewMenu.Size = New System.Drawing.Size(23, 22)
        Me.PrintPreviewMenu.Text = "Print Preview"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'ZoomOutMenu
        '
        Me.ZoomOutMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ZoomOutMenu.Image = CType(resources.GetObject("ZoomOutMenu.Image"), System.Drawing.Image)
        Me.ZoomOutMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ZoomOutMenu.Name = "ZoomOutMenu"
        Me.ZoomOutMenu.Size = New System.Drawing.Size(23, 22)
        Me.ZoomOutMenu.Text = "ZoomOutButton"
        Me.ZoomOutMenu.ToolTipText = "Zoom Out or Use Mouse Wheel"
        '
        'ZoomTextBox
        '
        Me.ZoomTextBox.AcceptsReturn = True
        Me.ZoomTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ZoomTextBox.Name = "ZoomTextBox"
        Me.ZoomTextBox.Size = New System.Drawing.Size(50, 25)
        Me.ZoomTextBox.Text = "100"
        Me.ZoomTextBox.ToolTipText = "Enter Zoom Value or Use Mouse Wheel"
        '
        'ZoomInMenu
        '
        Me.ZoomInMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ZoomInMenu.Image = CType(resources.GetObject("ZoomInMenu.Image"), System.Drawing.Image)
        Me.ZoomInMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ZoomInMenu.Name = "ZoomInMenu"
        Me.ZoomInMenu.Size = New System.Drawing.Size(23, 22)
        Me.ZoomInMenu.Text = "ZoomInButton"
        Me.ZoomInMenu.ToolTipText = "Zoom In or Use Mouse Wheel"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(6, 25)
        '
        'StitchSimulatorButton
        '
        Me.StitchSimulatorButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.StitchSimulatorButton.Image = CType(resources.GetObject("StitchSimulatorButton.Image"), System.Drawing.Image)
        Me.StitchSimulatorButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.StitchSimulatorButton.Name = "StitchSimulatorButton"
        Me.StitchSimulatorButton.Size = New System.Drawing.Size(23, 22)
        Me.StitchSimulatorButton.Text = "Stitch Simulator"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 25)
        '
        'UnSelectAllMenuItem
        '
        Me.UnSelectAllMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.UnSelectAllMenuItem.Image = CType(resources.GetObject("UnSelectAllMenuItem.Image"), System.Drawing.Image)
        Me.UnSelectAllMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.UnSelectAllMenuItem.Name = "UnSelectAllMenuItem"
        Me.UnSelectAllMenuItem.Size = New System.Drawing.Size(23, 22)
        Me.UnSelectAllMenuItem.ToolTipText = "Unselect All     Ctrl+Shift+A"
        '
        'SelectAllMenuItem
        '
        Me.SelectAllMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SelectAllMenuItem.Image = CType(resources.GetObject("SelectAllMenuItem.Image"), System.Drawing.Image)
        Me.SelectAllMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SelectAllMenuItem.Name = "SelectAllMenuItem"
        Me.SelectAllMenuItem.Size = New System.Drawing.Size(23, 22)
        Me.SelectAllMenuItem.ToolTipText = "Select All       Ctrl+A"
        '
        'UnselectMenu
        '
        Me.UnselectMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.UnselectMenu.Image = CType(resources.GetObject("UnselectMenu.Image"), System.Drawing.Image)
        Me.UnselectMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.UnselectMenu.Name = "UnselectMenu"
        Me.UnselectMenu.Size = New System.Drawing.Size(23, 22)
        Me.UnselectMenu.ToolTipText = "Unselect        Shift A"
        '
        'SelectMenu
        '
        Me.SelectMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SelectMenu.Image = CType(resources.GetObject("SelectMenu.Image"), System.Drawing.Image)
        Me.SelectMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SelectMenu.Name = "SelectMenu"
        Me.SelectMenu.Size = New System.Drawing.Size(23, 22)
        Me.SelectMenu.ToolTipText = "Select         A"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(6, 25)
        '
        'LineMenu
        '
        Me.LineMenu.BackColor = System.Drawing.SystemColors.Control
        Me.LineMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.LineMenu.Image = CType(resources.GetObject("LineMenu.Image"), System.Drawing.Image)
        Me.LineMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.LineMenu.Name = "LineMenu"
        Me.LineMenu.Size = New System.Drawing.Size(23, 22)
        Me.LineMenu.ToolTipText = "Line     L or use spacebar to toggle to Curve"
        '
        'CurveMenu
        '
        Me.CurveMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CurveMenu.Image = CType(resources.GetObject("CurveMenu.Image"), System.Drawing.Image)
        Me.CurveMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CurveMenu.Name = "CurveMenu"
        Me.CurveMenu.Size = New System.Drawing.Size(23, 22)
        Me.CurveMenu.ToolTipText = "Curve     C or use spacebar to toggle to Line"
        '
        'LineColumnMenu
        '
        Me.LineColumnMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.LineColumnMenu.Image = CType(resources.GetObject("LineColumnMenu.Image"), System.Drawing.Image)
        Me.LineColumnMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.LineColumnMenu.Name = "LineColumnMenu"
        Me.LineColumnMenu.Size = New System.Drawing.Size(23, 22)
        Me.LineColumnMenu.Text = "LineColumn"
        Me.LineColumnMenu.ToolTipText = "Line Column    Shift+L or use spacebar to toggle to Curved Column"
        '
        'CurveColumnMenu
        '
        Me.CurveColumnMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CurveColumnMenu.Image = CType(resources.GetObject("CurveColumnMenu.Image"), System.Drawing.Image)
        Me.CurveColumnMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CurveColumnMenu.Name = "CurveColumnMenu"
        Me.CurveColumnMenu.Size = New System.Drawing.Size(23, 22)
        Me.CurveColumnMenu.Text = "Curved Column"
        Me.CurveColumnMenu.ToolTipText = "Curved Column    Shift+C or use spacebar toggle to Line Column"
        '
        'TextMenu
        '
        Me.TextMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TextMenu.Image = CType(resources.GetObject("TextMenu.Image"), System.Drawing.Image)
        Me.TextMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TextMenu.Name = "TextMenu"
        Me.TextMenu.Size = New System.Drawing.Size(23, 22)
        Me.TextMenu.ToolTipText = "Insert Text"
        '
        'ImageMenu
        '
        Me.ImageMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ImageMenu.Image = CType(resources.GetObject("ImageMenu.Image"), System.Drawing.Image)
        Me.ImageMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ImageMenu.Name = "ImageMenu"
        Me.ImageMenu.Size = New System.Drawing.Size(23, 22)
        Me.ImageMenu.Text = "ToolStripButton1"
        Me.ImageMenu.ToolTipText = "Insert Image"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(6, 25)
        '
        'CloseUncloseMenu
        '
        Me.CloseUncloseMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CloseUncloseMenu.Image = CType(resources.GetObject("CloseUncloseMenu.Image"), System.Drawing.Image)
        Me.CloseUncloseMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CloseUncloseMenu.Name = "CloseUncloseMenu"
        Me.CloseUncloseMenu.Size = New System.Drawing.Size(23, 22)
        Me.CloseUncloseMenu.ToolTipText = "Close Unclose"
        '
        'PointMenu
        '
        Me.PointMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PointMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ModifyPointsMenu, Me.AlignPointXMenu, Me.AlignPointYMenu, Me.AlignPointXYMenu, Me.AlignPointToGridMenu, Me.MirrorPointInXMenu, Me.MirrorPointInYMenu, Me.ReversePointOrderMenu, Me.MakePointsHorizontalMenu, Me.MakePointsVerticalMenu, Me.SpaceSelectedPointsMenu, Me.SpaceAllPointsMenu})
        Me.PointMenu.Image = CType(resources.GetObject("PointMenu.Image"), System.Drawing.Image)
        Me.PointMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PointMenu.Name = "PointMenu"
        Me.PointMenu.Size = New System.Drawing.Size(29, 22)
        Me.PointMenu.Text = "Point functions"
        '
        'ModifyPointsMenu
        '
        Me.ModifyPointsMenu.Image = CType(resources.GetObject("ModifyPointsMenu.Image"), System.Drawing.Image)
        Me.ModifyPointsMenu.Name = "ModifyPointsMenu"
        Me.ModifyPointsMenu.Size = New System.Drawing.Size(261, 22)
        Me.ModifyPointsMenu.Text = "Edit Points                             E"
        '
        'AlignPointXMenu
        '
        Me.AlignPointXMenu.Image = CType(resources.GetObject("AlignPointXMenu.Image"), System.Drawing.Image)
        Me.AlignPointXMenu.Name = "AlignPointXMenu"
        Me.AlignPointXMenu.Size = New System.Drawing.Size(261, 22)
        Me.AlignPointXMenu.Text = "Align Point X                         X"
        '
        'AlignPointYMenu
        '
        Me.AlignPointYMenu.Image = CType(resources.GetObject("AlignPointYMenu.Image"), System.Drawing.Image)
        Me.AlignPointYMenu.Name = "AlignPointYMenu"
        Me.AlignPointYMenu.Size = New System.Drawing.Size(261, 22)
        Me.AlignPointYMenu.Text = "Align Point Y                         Y"
        '
        'AlignPointXYMenu
        '
        Me.AlignPointXYMenu.Image = CType(resources.GetObject("AlignPointXYMenu.Image"), System.Drawing.Image)
        Me.AlignPointXYMenu.Name = "AlignPointXYMenu"
        Me.AlignPointXYMenu.Size = New System.Drawing.Size(261, 22)
        Me.AlignPointXYMenu.Text = "Align Point XY                       U"
        '
        'AlignPointToGridMenu
        '
        Me.AlignPointToGridMenu.Image = CType(resources.GetObject("AlignPointToGridMenu.Image"), System.Drawing.Image)
        Me.AlignPointToGridMenu.Name = "AlignPointToGridMenu"
        Me.AlignPointToGridMenu.Size = New System.Drawing.Size(261, 22)
        Me.AlignPointToGridMenu.Text = "Align Point to Grid"
        '
        'MirrorPointInXMenu
        '
        Me.MirrorPointInXMenu.Image = CType(resources.GetObject("MirrorPointInXMenu.Image"), System.Drawing.Image)
        Me.MirrorPointInXMenu.Name = "MirrorPointInXMenu"
        Me.MirrorPointInXMenu.Size = New System.Drawing.Size(261, 22)
        Me.MirrorPointInXMenu.Text = "Mirror point in X                   W"
        '
        'MirrorPointInYMenu
        '
        Me.MirrorPointInYMenu.Image = CType(resources.GetObject("MirrorPointInYMenu.Image"), System.Drawing.Image)
        Me.MirrorPointInYMenu.Name = "MirrorPointInYMenu"
        Me.MirrorPointInYMenu.Size = New System.Drawing.Size(261, 22)
        Me.MirrorPointInYMenu.Text = "Mirror point in Y                   Shift+W"
        '
        'ReversePointOrderMenu
        '
        Me.ReversePointOrderMenu.Image = CType(resources.GetObject("ReversePointOrderMenu.Image"), System.Drawing.Image)
        Me.ReversePointOrderMenu.Name = "ReversePointOrderMenu"
        Me.ReversePointOrderMenu.Size = New System.Drawing.Size(261, 22)
        Me.ReversePointOrderMenu.Text = "Reverse Point Order             O"
        '
        'MakePointsHorizontalMenu
        '
        Me.MakePointsHorizontalMenu.Image = CType(resources.GetObject("MakePointsHorizontalMenu.Image"), System.Drawing.Image)
        Me.MakePointsHorizontalMenu.Name = "MakePointsHorizontalMenu"
        Me.MakePointsHorizontalMenu.Size = New System.Drawing.Size(261, 22)
        Me.MakePointsHorizontalMenu.Text = "Make Points Horizontal       H"
        '
        'MakePointsVerticalMenu
        '
        Me.MakePointsVerticalMenu.Image = CType(resources.GetObject("MakePointsVerticalMenu.Image"), System.Drawing.Image)
        Me.MakePointsVerticalMenu.Name = "MakePointsVerticalMenu"
        Me.MakePointsVerticalMenu.Size = New System.Drawing.Size(261, 22)
        Me.MakePointsVerticalMenu.Text = "Make Points Vertical             V"
        '
        'SpaceSelectedPointsMenu
        '
        Me.SpaceSelectedPointsMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SpaceSelectedPointsVerticalMenu, Me.SpaceSelectPointsHorizontalMenu, Me.SpaceSelectedPointsBothMenu})
        Me.SpaceSelectedPointsMenu.Image = CType(resources.GetObject("SpaceSelectedPointsMenu.Image"), System.Drawing.Image)
        Me.SpaceSelectedPointsMenu.Name = "SpaceSelectedPointsMenu"
        Me.SpaceSelectedPointsMenu.Size = New System.Drawing.Size(261, 22)
        Me.SpaceSelectedPointsMenu.Text = "Space Selected Points Equally"
        '
        'SpaceSelectedPointsVerticalMenu
        '
        Me.SpaceSelectedPointsVerticalMenu.Image = CType(resources.GetObject("SpaceSelectedPointsVerticalMenu.Image"), System.Drawing.Image)
        Me.SpaceSelectedPointsVerticalMenu.Name = "SpaceSelectedPointsVerticalMenu"
        Me.SpaceSelectedPointsVerticalMenu.Size = New System.Drawing.Size(129, 22)
        Me.SpaceSelectedPointsVerticalMenu.Text = "Vertical"
        '
        'SpaceSelectPointsHorizontalMenu
        '
        Me.SpaceSelectPointsHorizontalMenu.Image = CType(resources.GetObject("SpaceSelectPointsHorizontalMenu.Image"), System.Drawing.Image)
        Me.SpaceSelectPointsHorizontalMenu.Name = "SpaceSelectPointsHorizontalMenu"
        Me.SpaceSelectPointsHorizontalMenu.Size = New System.Drawing.Size(129, 22)
        Me.SpaceSelectPointsHorizontalMenu.Text = "Horizontal"
        '
        'SpaceSelectedPointsBothMenu
        '
        Me.SpaceSelectedPointsBothMenu.Image = CType(resources.GetObject("SpaceSelectedPointsBothMenu.Image"), System.Drawing.Image)
        Me.SpaceSelectedPointsBothMenu.Name = "SpaceSelectedPointsBothMenu"
        Me.SpaceSelectedPointsBothMenu.Size = New System.Drawing.Size(129, 22)
        Me.SpaceSelectedPointsBothMenu.Text = "Both"
        '
        'SpaceAllPointsMenu
        '
        Me.SpaceAllPointsMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SpaceAllPointsVerticalMenu, Me.SpaceAllPointsHorizontalMenu, Me.SpaceAllPointsBothMenu})
        Me.SpaceAllPointsMenu.Image = CType(resources.GetObject("SpaceAllPointsMenu.Image"), System.Drawing.Image)
        Me.SpaceAllPointsMenu.Name = "SpaceAllPointsMenu"
        Me.SpaceAllPointsMenu.Size = New System.Drawing.Size(261, 22)
        Me.SpaceAllPointsMenu.Text = "Space All points Equally"
        '
        'SpaceAllPointsVerticalMenu
        '
        Me.SpaceAllPointsVerticalMenu.Image = CType(resources.GetObject("SpaceAllPointsVerticalMenu.Image"), System.Drawing.Image)
        Me.SpaceAllPointsVerticalMenu.Name = "SpaceAllPointsVerticalMenu"
        Me.SpaceAllPointsVerticalMenu.Size = New System.Drawing.Size(129, 22)
        Me.SpaceAllPointsVerticalMenu.Text = "Vertical"
        '
        'SpaceAllPointsHorizontalMenu
        '
        Me.SpaceAllPointsHorizontalMenu.Image = CType(resources.GetObject("SpaceAllPointsHorizontalMenu.Image"), System.Drawing.Image)
        Me.SpaceAllPointsHorizontalMenu.Name = "SpaceAllPointsHorizontalMenu"
        Me.SpaceAllPointsHorizontalMenu.Size = New System.Drawing.Size(129, 22)
        Me.SpaceAllPointsHorizontalMenu.Text = "Horizontal"
        '
        'SpaceAllPointsBothMenu
        '
        Me.SpaceAllPointsBothMenu.Image = CType(resources.GetObject("SpaceAllPointsBothMenu.Image"), System.Drawing.Image)
        Me.SpaceAllPointsBothMenu.Name = "SpaceAllPointsBothMenu"
        Me.SpaceAllPointsBothMenu.Size = New System.Drawing.Size(129, 22)
        Me.SpaceAllPointsBothMenu.Text = "Both"
        '
        'CurveOperationsMenu
        '
        Me.CurveOperationsMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CurveOperationsMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AlignCurvesXMenu, Me.AlignCurvesYMenu, Me.AlignCurvesXYMenu, Me.AlignCurveToGridMenu, Me.SpaceCurvesEquallyMenu, Me.MirrorCurveInXMenu, Me.MirrorCurveInYMenu, Me.MirrorCurveAboutTwoPointsMenu, Me.Rotate90Menu, Me.Rotate180Menu, Me.Rotate270Menu, Me.RotateAtThisAngleMenu, Me.FreeRotateMenu, Me.SwapInsideOutsideSatinLineMenu})
        Me.CurveOperationsMenu.Image = CType(resources.GetObject("CurveOperationsMenu.Image"), System.Drawing.Image)
        Me.CurveOperationsMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CurveOperationsMenu.Name = "CurveOperationsMenu"
        Me.CurveOperationsMenu.Size = New System.Drawing.Size(29, 22)
        Me.CurveOperationsMenu.Text = "Curve Functions"
        Me.CurveOperationsMenu.ToolTipText = "Curve Functions"
        '
        'AlignCurvesXMenu
        '
        Me.AlignCurvesXMenu.Image = CType(resources.GetObject("AlignCurvesXMenu.Image"), System.Drawing.Image)
        Me.AlignCurvesXMenu.Name = "AlignCurvesXMenu"
        Me.AlignCurvesXMenu.Size = New System.Drawing.Size(249, 22)
        Me.AlignCurvesXMenu.Text = "Align Curves X                   Shift+X"
        '
        'AlignCurvesYMenu
        '
        Me.AlignCurvesYMenu.Image = CType(resources.GetObject("AlignCurvesYMenu.Image"), System.Drawing.Image)
        Me.AlignCurvesYMenu.Name = "AlignCurvesYMenu"
        Me.AlignCurvesYMenu.Size = New System.Drawing.Size(249, 22)
        Me.AlignCurvesYMenu.Text = "Align Curves Y                   Shift+Y"
        '
        'AlignCurvesXYMenu
        '
        Me.AlignCurvesXYMenu.Image = CType(resources.GetObject("AlignCurvesXYMenu.Image"), System.Drawing.Image)
        Me.AlignCurvesXYMenu.Name = "AlignCurvesXYMenu"
        Me.AlignCurvesXYMenu.Size = New System.Drawing.Size(249, 22)
        Me.AlignCurvesXYMenu.Text = "Align Curves XY                 Shift+U"
        '
        'AlignCurveToGridMenu
        '
        Me.AlignCurveToGridMenu.Image = CType(resources.GetObject("AlignCurveToGridMenu.Image"), System.Drawing.Image)
        Me.AlignCurveToGridMenu.Name = "AlignCurveToGridMenu"
        Me.AlignCurveToGridMenu.Size = New System.Drawing.Size(249, 22)
        Me.AlignCurveToGridMenu.Text = "Align Curves to Grid"
        '
        'SpaceCurvesEquallyMenu
        '
        Me.SpaceCurvesEquallyMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SpaceCurveEquallyVerticalMenu, Me.SpaceCurveEquallyHorizontalMenu, Me.SpaceCurveEquallyBothMenu})
        Me.SpaceCurvesEquallyMenu.Image = CType(resources.GetObject("SpaceCurvesEquallyMenu.Image"), System.Drawing.Image)
        Me.SpaceCurvesEquallyMenu.Name = "SpaceCurvesEquallyMenu"
        Me.SpaceCurvesEquallyMenu.Size = New System.Drawing.Size(249, 22)
        Me.SpaceCurvesEquallyMenu.Text = "Space Curves Equally"
        '
        'SpaceCurveEquallyVerticalMenu
        '
        Me.SpaceCurveEquallyVerticalMenu.Image = CType(resources.GetObject("SpaceCurveEquallyVerticalMenu.Image"), System.Drawing.Image)
        Me.SpaceCurveEquallyVerticalMenu.Name = "SpaceCurveEquallyVerticalMenu"
        Me.SpaceCurveEquallyVerticalMenu.Size = New System.Drawing.Size(129, 22)
        Me.SpaceCurveEquallyVerticalMenu.Text = "Vertical"
        '
        'SpaceCurveEquallyHorizontalMenu
        '
        Me.SpaceCurveEquallyHorizontalMenu.Image = CType(resources.GetObject("SpaceCurveEquallyHorizontalMenu.Image"), System.Drawing.Image)
        Me.SpaceCurveEquallyHorizontalMenu.Name = "SpaceCurveEquallyHorizontalMenu"
        Me.SpaceCurveEquallyHorizontalMenu.Size = New System.Drawing.Size(129, 22)
        Me.SpaceCurveEquallyHorizontalMenu.Text = "Horizontal"
        '
        'SpaceCurveEquallyBothMenu
        '
        Me.SpaceCurveEquallyBothMenu.Image = CType(resources.GetObject("SpaceCurveEquallyBothMenu.Image"), System.Drawing.Image)
        Me.SpaceCurveEquallyBothMenu.Name = "SpaceCurveEquallyBothMenu"
        Me.SpaceCurveEquallyBothMenu.Size = New System.Drawing.Size(129, 22)
        Me.SpaceCurveEquallyBothMenu.Text = "Both"
        '
        'MirrorCurveInXMenu
        '
        Me.MirrorCurveInXMenu.Image = CType(resources.GetObject("MirrorCurveInXMenu.Image"), System.Drawing.Image)
        Me.MirrorCurveInXMenu.Name = "MirrorCurveInXMenu"
        Me.MirrorCurveInXMenu.Size = New System.Drawing.Size(249, 22)
        Me.MirrorCurveInXMenu.Text = "Mirror curve in X"
        '
        'MirrorCurveInYMenu
        '
        Me.MirrorCurveInYMenu.Image = CType(resources.GetObject("MirrorCurveInYMenu.Image"), System.Drawing.Image)
        Me.MirrorCurveInYMenu.Name = "MirrorCurveInYMenu"
        Me.MirrorCurveInYMenu.Size = New System.Drawing.Size(249, 22)
        Me.MirrorCurveInYMenu.Text = "Mirror curve in Y"
        '
        'MirrorCurveAboutTwoPointsMenu
        '
        Me.MirrorCurveAboutTwoPointsMenu.Image = CType(resources.GetObject("MirrorCurveAboutTwoPointsMenu.Image"), System.Drawing.Image)
        Me.MirrorCurveAboutTwoPointsMenu.Name = "MirrorCurveAboutTwoPointsMenu"
        Me.MirrorCurveAboutTwoPointsMenu.Size = New System.Drawing.Size(249, 22)
        Me.MirrorCurveAboutTwoPointsMenu.Text = "Mirror curve about two points"
        '
        'Rotate90Menu
        '
        Me.Rotate90Menu.Image = CType(resources.GetObject("Rotate90Menu.Image"), System.Drawing.Image)
        Me.Rotate90Menu.Name = "Rotate90Menu"
        Me.Rotate90Menu.Size = New System.Drawing.Size(249, 22)
        Me.Rotate90Menu.Text = "Rotate 90"
        '
        'Rotate180Menu
        '
        Me.Rotate180Menu.Image = CType(resources.GetObject("Rotate180Menu.Image"), System.Drawing.Image)
        Me.Rotate180Menu.Name = "Rotate180Menu"
        Me.Rotate180Menu.Size = New System.Drawing.Size(249, 22)
        Me.Rotate180Menu.Text = "Rotate 180"
        '
        'Rotate270Menu
        '
        Me.Rotate270Menu.Image = CType(resources.GetObject("Rotate270Menu.Image"), System.Drawing.Image)
        Me.Rotate270Menu.Name = "Rotate270Menu"
        Me.Rotate270Menu.Size = New System.Drawing.Size(249, 22)
        Me.Rotate270Menu.Text = "Rotate 270"
        '
        'RotateAtThisAngleMenu
        '
        Me.RotateAtThisAngleMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RotateAngleTextBox, Me.RotateClickHereWhenDoneButton})
        Me.RotateAtThisAngleMenu.Image = CType(resources.GetObject("RotateAtThisAngleMenu.Image"), System.Drawing.Image)
        Me.RotateAtThisAngleMenu.Name = "RotateAtThisAngleMenu"
        Me.RotateAtThisAngleMenu.Size = New System.Drawing.Size(249, 22)
        Me.RotateAtThisAngleMenu.Text = "Rotate at this angle"
        '
        'RotateAngleTextBox
        '
        Me.RotateAngleTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.RotateAngleTextBox.Name = "RotateAngleTextBox"
        Me.RotateAngleTextBox.Size = New System.Drawing.Size(100, 23)
        '
        'RotateClickHereWhenDoneButton
        '
        Me.RotateClickHereWhenDoneButton.Name = "RotateClickHereWhenDoneButton"
        Me.RotateClickHereWhenDoneButton.Size = New System.Drawing.Size(197, 22)
        Me.RotateClickHereWhenDoneButton.Text = "Click Here When Ready"
        '
        'FreeRotateMenu
        '
        Me.FreeRotateMenu.Image = CType(resources.GetObject("FreeRotateMenu.Image"), System.Drawing.Image)
        Me.FreeRotateMenu.Name = "FreeRotateMenu"
        Me.FreeRotateMenu.ShowShortcutKeys = False
        Me.FreeRotateMenu.Size = New System.Drawing.Size(249, 22)
        Me.FreeRotateMenu.Text = "Rotate using two points       R"
        '
        'SwapInsideOutsideSatinLineMenu
        '
        Me.SwapInsideOutsideSatinLineMenu.Image = CType(resources.GetObject("SwapInsideOutsideSatinLineMenu.Image"), System.Drawing.Image)
        Me.SwapInsideOutsideSatinLineMenu.Name = "SwapInsideOutsideSatinLineMenu"
        Me.SwapInsideOutsideSatinLineMenu.Size = New System.Drawing.Size(249, 22)
        Me.SwapInsideOutsideSatinLineMenu.Text = "Swap Inside Outside Satin Lines"
        '
        'AddDelLinesCurvesMenu
        '
        Me.AddDelLinesCurvesMenu.BackColor = System.Drawing.SystemColors.Control
        Me.AddDelLinesCurvesMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AddDelLinesCurvesMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddLineBeforeMenu, Me.AddLineAfterMenu, Me.AddCurveBeforeMenu, Me.AddCurveAfterMenu, Me.ToolStripSeparator21, Me.DeleteLineOrCurveBeforeMenu, Me.AddEnpointToCurveMenu, Me.TurnLineBeforeIntoCurveToolStripMenu, Me.TurnCurveBeforeIntoLineToolStripMenu, Me.ToolStripSeparator15, Me.JoinCurvesMenu, Me.SplitCurvesMenu, Me.OffsetCurveMenu, Me.ToolStripSeparator20, Me.CreateLinearPatternFromSelectedObject, Me.CreateCircularPatternFromSelectedObjectMenu, Me.ToolStripSeparator16, Me.AddHoleToolStripMenu, Me.RemoveHoleToolStripMenu, Me.AddGraphicMenu, Me.RemoveGraphicMenu, Me.ToolStripSeparator17, Me.AddUnderlayMenu, Me.RemoveUnderlayMenu, Me.ToolStripSeparator18, Me.ScaleThisAmountMenu, Me.ScaleUsingTwoPointsMenu})
        Me.AddDelLinesCurvesMenu.Image = CType(resources.GetObject("AddDelLinesCurvesMenu.Image"), System.Drawing.Image)
        Me.AddDelLinesCurvesMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AddDelLinesCurvesMenu.Name = "AddDelLinesCurvesMenu"
        Me.AddDelLinesCurvesMenu.Size = New System.Drawing.Size(29, 22)
        Me.AddDelLinesCurvesMenu.Text = "Curve Modifications"
        Me.AddDelLinesCurvesMenu.ToolTipText = "Curve Modifications"
        '
        'AddLineBeforeMenu
        '
        Me.AddLineBeforeMenu.Image = CType(resources.GetObject("AddLineBeforeMenu.Image"), System.Drawing.Image)
        Me.AddLineBeforeMenu.Name = "AddLineBeforeMenu"
        Me.AddLineBeforeMenu.Size = New System.Drawing.Size(309, 22)
        Me.AddLineBeforeMenu.Text = "Add Line Before                                    Insert+L"
        '
        'AddLineAfterMenu
        '
        Me.AddLineAfterMenu.Image = CType(resources.GetObject("AddLineAfterMenu.Image"), System.Drawing.Image)
        Me.AddLineAfterMenu.Name = "AddLineAfterMenu"
        Me.AddLineAfterMenu.Size = New System.Drawing.Size(309, 22)
        Me.AddLineAfterMenu.Text = "Add Line After                                      End+L"
        '
        'AddCurveBeforeMenu
        '
        Me.AddCurveBeforeMenu.Image = CType(resources.GetObject("AddCurveBeforeMenu.Image"), System.Drawing.Image)
        Me.AddCurveBeforeMenu.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.AddCurveBeforeMenu.Name = "AddCurveBeforeMenu"
        Me.AddCurveBeforeMenu.Size = New System.Drawing.Size(309, 22)
        Me.AddCurveBeforeMenu.Text = "Add Curve Before                                Insert+C"
        '
        'AddCurveAfterMenu
        '
        Me.AddCurveAfterMenu.Image = CType(resources.GetObject("AddCurveAfterMenu.Image"), System.Drawing.Image)
        Me.AddCurveAfterMenu.Name = "AddCurveAfterMenu"
        Me.AddCurveAfterMenu.Size = New System.Drawing.Size(309, 22)
        Me.AddCurveAfterMenu.Text = "Add Curve After                                   End+C"
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(306, 6)
        '
        'DeleteLineOrCurveBeforeMenu
        '
        Me.DeleteLineOrCurveBeforeMenu.Image = CType(resources.GetObject("DeleteLineOrCurveBeforeMenu.Image"), System.Drawing.Image)
        Me.DeleteLineOrCurveBeforeMenu.Name = "DeleteLineOrCurveBeforeMenu"
        Me.DeleteLineOrCurveBeforeMenu.Size = New System.Drawing.Size(309, 22)
        Me.DeleteLineOrCurveBeforeMenu.Text = "Delete Line or Curve Before                D"
        '
        'AddEnpointToCurveMenu
        '
        Me.AddEnpointToCurveMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddEndPointsTextBox, Me.PickAPercentagePointOnCurveMenuItem, Me.PickAPointOnCurveMenu})
        Me.AddEnpointToCurveMenu.Image = CType(resources.GetObject("AddEnpointToCurveMenu.Image"), System.Drawing.Image)
        Me.AddEnpointToCurveMenu.Name = "AddEnpointToCurveMenu"
        Me.AddEnpointToCurveMenu.ShowShortcutKeys = False
        Me.AddEnpointToCurveMenu.Size = New System.Drawing.Size(309, 22)
        Me.AddEnpointToCurveMenu.Text = "Add End Points To Curve"
        '
        'AddEndPointsTextBox
        '
        Me.AddEndPointsTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.AddEndPointsTextBox.Name = "AddEndPointsTextBox"
        Me.AddEndPointsTextBox.Size = New System.Drawing.Size(100, 23)
        '
        'PickAPercentagePointOnCurveMenuItem
        '
        Me.PickAPercentagePointOnCurveMenuItem.Name = "PickAPercentagePointOnCurveMenuItem"
        Me.PickAPercentagePointOnCurveMenuItem.Size = New System.Drawing.Size(247, 22)
        Me.PickAPercentagePointOnCurveMenuItem.Text = "Pick a percentage point on curve"
        '
        'PickAPointOnCurveMenu
        '
        Me.PickAPointOnCurveMenu.Name = "PickAPointOnCurveMenu"
        Me.PickAPointOnCurveMenu.Size = New System.Drawing.Size(247, 22)
        Me.PickAPointOnCurveMenu.Text = "Pick a point on curve"
        '
        'TurnLineBeforeIntoCurveToolStripMenu
        '
        Me.TurnLineBeforeIntoCurveToolStripMenu.Image = CType(resources.GetObject("TurnLineBeforeIntoCurveToolStripMenu.Image"), System.Drawing.Image)
        Me.TurnLineBeforeIntoCurveToolStripMenu.Name = "TurnLineBeforeIntoCurveToolStripMenu"
        Me.TurnLineBeforeIntoCurveToolStripMenu.Size = New System.Drawing.Size(309, 22)
        Me.TurnLineBeforeIntoCurveToolStripMenu.Text = "Turn Line Into Curve"
        Me.TurnLineBeforeIntoCurveToolStripMenu.Visible = False
        '
        'TurnCurveBeforeIntoLineToolStripMenu
        '
        Me.TurnCurveBeforeIntoLineToolStripMenu.Image = CType(resources.GetObject("TurnCurveBeforeIntoLineToolStripMenu.Image"), System.Drawing.Image)
        Me.TurnCurveBeforeIntoLineToolStripMenu.Name = "TurnCurveBeforeIntoLineToolStripMenu"
        Me.TurnCurveBeforeIntoLineToolStripMenu.Size = New System.Drawing.Size(309, 22)
        Me.TurnCurveBeforeIntoLineToolStripMenu.Text = "Turn Curve Into Line"
        Me.TurnCurveBeforeIntoLineToolStripMenu.Visible = False
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(306, 6)
        '
        'JoinCurvesMenu
        '
        Me.JoinCurvesMenu.Image = CType(resources.GetObject("JoinCurvesMenu.Image"), System.Drawing.Image)
        Me.JoinCurvesMenu.Name = "JoinCurvesMenu"
        Me.JoinCurvesMenu.Size = New System.Drawing.Size(309, 22)
        Me.JoinCurvesMenu.Text = "Join Curves                                           J"
        '
        'SplitCurvesMenu
        '
        Me.SplitCurvesMenu.Image = CType(resources.GetObject("SplitCurvesMenu.Image"), System.Drawing.Image)
        Me.SplitCurvesMenu.Name = "SplitCurvesMenu"
        Me.SplitCurvesMenu.Size = New System.Drawing.Size(309, 22)
        Me.SplitCurvesMenu.Text = "Split Curves                                          Shift+J"
        '
        'OffsetCurveMenu
        '
        Me.OffsetCurveMenu.Image = CType(resources.GetObject("OffsetCurveMenu.Image"), System.Drawing.Image)
        Me.OffsetCurveMenu.Name = "OffsetCurveMenu"
        Me.OffsetCurveMenu.Size = New System.Drawing.Size(309, 22)
        Me.OffsetCurveMenu.Text = "Offset Curve"
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(306, 6)
        '
        'CreateLinearPatternFromSelectedObject
        '
        Me.CreateLinearPatternFromSelectedObject.Image = CType(resources.GetObject("CreateLinearPatternFromSelectedObject.Image"), System.Drawing.Image)
        Me.CreateLinearPatternFromSelectedObject.Name = "CreateLinearPatternFromSelectedObject"
        Me.CreateLinearPatternFromSelectedObject.Size = New System.Drawing.Size(309, 22)
        Me.CreateLinearPatternFromSelectedObject.Text = "Create Linear Pattern From Selected Object"
        '
        'CreateCircularPatternFromSelectedObjectMenu
        '
        Me.CreateCircularPatternFromSelectedObjectMenu.Image = CType(resources.GetObject("CreateCircularPatternFromSelectedObjectMenu.Image"), System.Drawing.Image)
        Me.CreateCircularPatternFromSelectedObjectMenu.Name = "CreateCircularPatternFromSelectedObjectMenu"
        Me.CreateCircularPatternFromSelectedObjectMenu.Size = New System.Drawing.Size(309, 22)
        Me.CreateCircularPatternFromSelectedObjectMenu.Text = "Create Circular Pattern From Select Object"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(306, 6)
        '
        'AddHoleToolStripMenu
        '
        Me.AddHoleToolStripMenu.Image = CType(resources.GetObject("AddHoleToolStripMenu.Image"), System.Drawing.Image)
        Me.AddHoleToolStripMenu.Name = "AddHoleToolStripMenu"
        Me.AddHoleToolStripMenu.Size = New System.Drawing.Size(309, 22)
        Me.AddHoleToolStripMenu.Text = "Add Hole"
        '
        'RemoveHoleToolStripMenu
        '
        Me.RemoveHoleToolStripMenu.Image = CType(resources.GetObject("RemoveHoleToolStripMenu.Image"), System.Drawing.Image)
        Me.RemoveHoleToolStripMenu.Name = "RemoveHoleToolStripMenu"
        Me.RemoveHoleToolStripMenu.Size = New System.Drawing.Size(309, 22)
        Me.RemoveHoleToolStripMenu.Text = "Remove Hole"
        '
        'AddGraphicMenu
        '
        Me.AddGraphicMenu.Image = CType(resources.GetObject("AddGraphicMenu.Image"), System.Drawing.Image)
        Me.AddGraphicMenu.Name = "AddGraphicMenu"
        Me.AddGraphicMenu.ShowShortcutKeys = False
        Me.AddGraphicMenu.Size = New System.Drawing.Size(309, 22)
        Me.AddGraphicMenu.Text = "Add Graphic"
        '
        'RemoveGraphicMenu
        '
        Me.RemoveGraphicMenu.Image = CType(resources.GetObject("RemoveGraphicMenu.Image"), System.Drawing.Image)
        Me.RemoveGraphicMenu.Name = "RemoveGraphicMenu"
        Me.RemoveGraphicMenu.Size = New System.Drawing.Size(309, 22)
        Me.RemoveGraphicMenu.Text = "Remove Graphic"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(306, 6)
        '
        'AddUnderlayMenu
        '
        Me.AddUnderlayMenu.Image = CType(resources.GetObject("AddUnderlayMenu.Image"), System.Drawing.Image)
        Me.AddUnderlayMenu.Name = "AddUnderlayMenu"
        Me.AddUnderlayMenu.Size = New System.Drawing.Size(309, 22)
        Me.AddUnderlayMenu.Text = "Add Underlay"
        '
        'RemoveUnderlayMenu
        '
        Me.RemoveUnderlayMenu.Image = CType(resources.GetObject("RemoveUnderlayMenu.Image"), System.Drawing.Image)
        Me.RemoveUnderlayMenu.Name = "RemoveUnderlayMenu"
        Me.RemoveUnderlayMenu.Size = New System.Drawing.Size(309, 22)
        Me.RemoveUnderlayMenu.Text = "Remove Underlay"
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(306, 6)
        '
        'ScaleThisAmountMenu
        '
        Me.ScaleThisAmountMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ScaleThisAmountTextBox, Me.AboutCenterClickHereWhenDoneMenu, Me.AboutOriginClickHereWhenReadyMenu})
        Me.ScaleThisAmountMenu.Image = CType(resources.GetObject("ScaleThisAmountMenu.Image"), System.Drawing.Image)
        Me.ScaleThisAmountMenu.Name = "ScaleThisAmountMenu"
        Me.ScaleThisAmountMenu.Size = New System.Drawing.Size(309, 22)
        Me.ScaleThisAmountMenu.Text = "Scale This Amount"
        '
        'ScaleThisAmountTextBox
        '
        Me.ScaleThisAmountTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ScaleThisAmountTextBox.Name = "ScaleThisAmountTextBox"
        Me.ScaleThisAmountTextBox.Size = New System.Drawing.Size(100, 23)
        '
        'AboutCenterClickHereWhenDoneMenu
        '
        Me.AboutCenterClickHereWhenDoneMenu.Name = "AboutCenterClickHereWhenDoneMenu"
        Me.AboutCenterClickHereWhenDoneMenu.Size = New System.Drawing.Size(274, 22)
        Me.AboutCenterClickHereWhenDoneMenu.Text = "About Center, Click Here When Ready"
        '
        'AboutOriginClickHereWhenReadyMenu
        '
        Me.AboutOriginClickHereWhenReadyMenu.Name = "AboutOriginClickHereWhenReadyMenu"
        Me.AboutOriginClickHereWhenReadyMenu.Size = New System.Drawing.Size(274, 22)
        Me.AboutOriginClickHereWhenReadyMenu.Text = "About Origin, Click Here When Ready"
        '
        'ScaleUsingTwoPointsMenu
        '
        Me.ScaleUsingTwoPointsMenu.Image = CType(resources.GetObject("ScaleUsingTwoPointsMenu.Image"), System.Drawing.Image)
        Me.ScaleUsingTwoPointsMenu.Name = "ScaleUsingTwoPointsMenu"
        Me.ScaleUsingTwoPointsMenu.Size = New System.Drawing.Size(309, 22)
        Me.ScaleUsingTwoPointsMenu.Text = "Scale Using Two Points                      S"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(6, 25)
        '
        'MoveGraphicMenu
        '
        Me.MoveGraphicMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.MoveGraphicMenu.Image = CType(resources.GetObject("MoveGraphicMenu.Image"), System.Drawing.Image)
        Me.MoveGraphicMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.MoveGraphicMenu.Name = "MoveGraphicMenu"
        Me.MoveGraphicMenu.Size = New System.Drawing.Size(23, 22)
        Me.MoveGraphicMenu.ToolTipText = "Move     M"
        '
        'MoveByDimensionMenu
        '
        Me.MoveByDimensionMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.MoveByDimensionMenu.Image = CType(resources.GetObject("MoveByDimensionMenu.Image"), System.Drawing.Image)
        Me.MoveByDimensionMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.MoveByDimensionMenu.Name = "MoveByDimensionMenu"
        Me.MoveByDimensionMenu.Size = New System.Drawing.Size(23, 22)
        Me.MoveByDimensionMenu.Text = "Move By Dimension"
        '
        'PanMenu
        '
        Me.PanMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PanMenu.Image = CType(resources.GetObject("PanMenu.Image"), System.Drawing.Image)
        Me.PanMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PanMenu.Name = "PanMenu"
        Me.PanMenu.Size = New System.Drawing.Size(23, 22)
        Me.PanMenu.ToolTipText = "Pan Canvas    P or use Right Mouse Drag"
        '
        'PanToCenterMenu
        '
        Me.PanToCenterMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PanToCenterMenu.Image = CType(resources.GetObject("PanToCenterMenu.Image"), System.Drawing.Image)
        Me.PanToCenterMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PanToCenterMenu.Name = "PanToCenterMenu"
        Me.PanToCenterMenu.Size = New System.Drawing.Size(23, 22)
        Me.PanToCenterMenu.Text = "PanToCenterButton"
        Me.PanToCenterMenu.ToolTipText = "Pan To Center"
        '
        'ShowHideMenu
        '
        Me.ShowHideMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ShowHideMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StichLinesMenu, Me.StichPointsMenu, Me.PathPointsMenu, Me.ShowAllHandlesMenu, Me.ConstructionLinesMenu, Me.GridLinesMenu, Me.StitchStartStopMenu, Me.HandleIDsMenu, Me.JumpStichesMenu, Me.StitchDistanceGuideMarkerMenu, Me.RulerMenu})
        Me.ShowHideMenu.Image = CType(resources.GetObject("ShowHideMenu.Image"), System.Drawing.Image)
        Me.ShowHideMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ShowHideMenu.Name = "ShowHideMenu"
        Me.ShowHideMenu.Size = New System.Drawing.Size(32, 22)
        Me.ShowHideMenu.ToolTipText = "Show Hide"
        '
        'StichLinesMenu
        '
        Me.StichLinesMenu.Checked = True
        Me.StichLinesMenu.CheckState = System.Windows.Forms.CheckState.Checked
        Me.StichLinesMenu.Name = "StichLinesMenu"
        Me.StichLinesMenu.Size = New System.Drawing.Size(226, 22)
        Me.StichLinesMenu.Text = "Stich Lines"
        '
        'StichPointsMenu
        '
        Me.StichPointsMenu.Checked = True
        Me.StichPointsMenu.CheckState = System.Windows.Forms.CheckState.Checked
        Me.StichPointsMenu.Name = "StichPointsMenu"
        Me.StichPointsMenu.Size = New System.Drawing.Size(226, 22)
        Me.StichPointsMenu.Text = "Stich Points"
        '
        'PathPointsMenu
        '
        Me.PathPointsMenu.Checked = True
        Me.PathPointsMenu.CheckState = System.Windows.Forms.CheckState.Checked
        Me.PathPointsMenu.Name = "PathPointsMenu"
        Me.PathPointsMenu.Size = New System.Drawing.Size(226, 22)
        Me.PathPointsMenu.Text = "Path Points"
        '
        'ShowAllHandlesMenu
        '
        Me.ShowAllHandlesMenu.Checked = True
        Me.ShowAllHandlesMenu.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ShowAllHandlesMenu.Name = "ShowAllHandlesMenu"
        Me.ShowAllHandlesMenu.Size = New System.Drawing.Size(226, 22)
        Me.ShowAllHandlesMenu.Text = "Show all curve handles"
        Me.ShowAllHandlesMenu.ToolTipText = "Show all handles"
        '
        'ConstructionLinesMenu
        '
        Me.ConstructionLinesMenu.Checked = True
        Me.ConstructionLinesMenu.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ConstructionLinesMenu.Name = "ConstructionLinesMenu"
        Me.ConstructionLinesMenu.Size = New System.Drawing.Size(226, 22)
        Me.ConstructionLinesMenu.Text = "Construction Lines"
        '
        'GridLinesMenu
        '
        Me.GridLinesMenu.Checked = True
        Me.GridLinesMenu.CheckState = System.Windows.Forms.CheckState.Checked
        Me.GridLinesMenu.Name = "GridLinesMenu"
        Me.GridLinesMenu.Size = New System.Drawing.Size(226, 22)
        Me.GridLinesMenu.Text = "Grid Lines"
        '
        'StitchStartStopMenu
        '
        Me.StitchStartStopMenu.Checked = True
        Me.StitchStartStopMenu.CheckState = System.Windows.Forms.CheckState.Checked
        Me.StitchStartStopMenu.Name = "StitchStartStopMenu"
        Me.StitchStartStopMenu.Size = New System.Drawing.Size(226, 22)
        Me.StitchStartStopMenu.Text = "Stitch Start Stop"
        Me.StitchStartStopMenu.ToolTipText = "Stich Start Stop"
        '
        'HandleIDsMenu
        '
        Me.HandleIDsMenu.Checked = True
        Me.HandleIDsMenu.CheckState = System.Windows.Forms.CheckState.Checked
        Me.HandleIDsMenu.Name = "HandleIDsMenu"
        Me.HandleIDsMenu.Size = New System.Drawing.Size(226, 22)
        Me.HandleIDsMenu.Text = "Handle IDs"
        '
        'JumpStichesMenu
        '
        Me.JumpStichesMenu.Name = "JumpStichesMenu"
        Me.JumpStichesMenu.Size = New System.Drawing.Size(226, 22)
        Me.JumpStichesMenu.Text = "Jump Stiches"
        '
        'StitchDistanceGuideMarkerMenu
        '
        Me.StitchDistanceGuideMarkerMenu.Name = "StitchDistanceGuideMarkerMenu"
        Me.StitchDistanceGuideMarkerMenu.Size = New System.Drawing.Size(226, 22)
        Me.StitchDistanceGuideMarkerMenu.Text = "Stitch Distance Guide Marker"
        '
        'RulerMenu
        '
        Me.RulerMenu.Name = "RulerMenu"
        Me.RulerMenu.Size = New System.Drawing.Size(226, 22)
        Me.RulerMenu.Text = "Ruler"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(6, 25)
        '
        'GroupMenu
        '
        Me.GroupMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.GroupMenu.Image = CType(resources.GetObject("GroupMenu.Image"), System.Drawing.Image)
        Me.GroupMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.GroupMenu.Name = "GroupMenu"
        Me.GroupMenu.Size = New System.Drawing.Size(23, 22)
        Me.GroupMenu.ToolTipText = "Group"
        '
        'UnGroupMenu
        '
        Me.UnGroupMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.UnGroupMenu.Image = CType(resources.GetObject("UnGroupMenu.Image"), System.Drawing.Image)
        Me.UnGroupMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.UnGroupMenu.Name = "UnGroupMenu"
        Me.UnGroupMenu.Size = New System.Drawing.Size(23, 22)
        Me.UnGroupMenu.Text = "UnGroup"
        '
        'HoopMainMenu
        '
        Me.HoopMainMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.HoopMainMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SetHoopMenu, Me.SnapToHoopMenu})
        Me.HoopMainMenu.Image = CType(resources.GetObject("HoopMainMenu.Image"), System.Drawing.Image)
        Me.HoopMainMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.HoopMainMenu.Name = "HoopMainMenu"
        Me.HoopMainMenu.Size = New System.Drawing.Size(29, 22)
        Me.HoopMainMenu.Text = "Hoop settings"
        '
        'SetHoopMenu
        '
        Me.SetHoopMenu.Name = "SetHoopMenu"
        Me.SetHoopMenu.Size = New System.Drawing.Size(200, 22)
        Me.SetHoopMenu.Text = "Set Hoop"
        '
        'SnapToHoopMenu
        '
        Me.SnapToHoopMenu.Name = "SnapToHoopMenu"
        Me.SnapToHoopMenu.Size = New System.Drawing.Size(200, 22)
        Me.SnapToHoopMenu.Text = "Snap to Hoop     Shift+S"
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(6, 25)
        '
        'DeleteButtonMenu
        '
        Me.DeleteButtonMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DeleteButtonMenu.Image = CType(resources.GetObject("DeleteButtonMenu.Image"), System.Drawing.Image)
        Me.DeleteButtonMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.DeleteButtonMenu.Name = "DeleteButtonMenu"
        Me.DeleteButtonMenu.Size = New System.Drawing.Size(23, 22)
        Me.DeleteButtonMenu.Text = "Delete"
        Me.DeleteButtonMenu.ToolTipText = "Delete"
        '
        'EngineeringModeMenu
        '
        Me.EngineeringModeMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.EngineeringModeMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddFontToolStripMenuItem, Me.EditSelectedLetterToolStripMenuItem, Me.SaveEditsToSelectedLetterToolStripMenuItem, Me.CleanLettersOfMultipleChildObjectsToolStripMenuItem, Me.AddLockToolStripMenuItem, Me.SetEndOffsetToolStripMenuItem, Me.SetAddStichesToolStripMenuItem, Me.OKIconMenu, Me.ContinueIconMenu, Me.SnapOnIconMenu, Me.SnapOffIconMenu})
        Me.EngineeringModeMenu.Image = CType(resources.GetObject("EngineeringModeMenu.Image"), System.Drawing.Image)
        Me.EngineeringModeMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.EngineeringModeMenu.Name = "EngineeringModeMenu"
        Me.EngineeringModeMenu.Size = New System.Drawing.Size(29, 22)
        Me.EngineeringModeMenu.Text = "ToolStripDropDownButton1"
        Me.EngineeringModeMenu.ToolTipText = "Engineering Menu"
        Me.EngineeringModeMenu.Visible = False
        '
        'AddFontToolStripMenuItem
        '
        Me.AddFontToolStripMenuItem.Name = "AddFontToolStripMenuItem"
        Me.AddFontToolStripMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.AddFontToolStripMenuItem.Text = "Add Font"
        '
        'EditSelectedLetterToolStripMenuItem
        '
        Me.EditSelectedLetterToolStripMenuItem.Name = "EditSelectedLetterToolStripMenuItem"
        Me.EditSelectedLetterToolStripMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.EditSelectedLetterToolStripMenuItem.Text = "Edit Selected Letter"
        '
        'SaveEditsToSelectedLetterToolStripMenuItem
        '
        Me.SaveEditsToSelectedLetterToolStripMenuItem.Name = "SaveEditsToSelectedLetterToolStripMenuItem"
        Me.SaveEditsToSelectedLetterToolStripMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.SaveEditsToSelectedLetterToolStripMenuItem.Text = "Save Edits To Selected Letter"
        '
        'CleanLettersOfMultipleChildObjectsToolStripMenuItem
        '
        Me.CleanLettersOfMultipleChildObjectsToolStripMenuItem.Name = "CleanLettersOfMultipleChildObjectsToolStripMenuItem"
        Me.CleanLettersOfMultipleChildObjectsToolStripMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.CleanLettersOfMultipleChildObjectsToolStripMenuItem.Text = "Clean Letters of Multiple Child Objects"
        '
        'AddLockToolStripMenuItem
        '
        Me.AddLockToolStripMenuItem.Name = "AddLockToolStripMenuItem"
        Me.AddLockToolStripMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.AddLockToolStripMenuItem.Text = "End Lock Last Child"
        '
        'SetEndOffsetToolStripMenuItem
        '
        Me.SetEndOffsetToolStripMenuItem.Name = "SetEndOffsetToolStripMenuItem"
        Me.SetEndOffsetToolStripMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.SetEndOffsetToolStripMenuItem.Text = "Set End Offset"
        '
        'SetAddStichesToolStripMenuItem
        '
        Me.SetAddStichesToolStripMenuItem.Name = "SetAddStichesToolStripMenuItem"
        Me.SetAddStichesToolStripMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.SetAddStichesToolStripMenuItem.Text = "Set Stitch Length and Add Stiches"
        '
        'OKIconMenu
        '
        Me.OKIconMenu.Image = CType(resources.GetObject("OKIconMenu.Image"), System.Drawing.Image)
        Me.OKIconMenu.Name = "OKIconMenu"
        Me.OKIconMenu.Size = New System.Drawing.Size(277, 22)
        Me.OKIconMenu.Text = "OK Icon"
        Me.OKIconMenu.Visible = False
        '
        'ContinueIconMenu
        '
        Me.ContinueIconMenu.Image = CType(resources.GetObject("ContinueIconMenu.Image"), System.Drawing.Image)
        Me.ContinueIconMenu.Name = "ContinueIconMenu"
        Me.ContinueIconMenu.Size = New System.Drawing.Size(277, 22)
        Me.ContinueIconMenu.Text = "Continue Icon"
        Me.ContinueIconMenu.Visible = False
        '
        'SnapOnIconMenu
        '
        Me.SnapOnIconMenu.Image = CType(resources.GetObject("SnapOnIconMenu.Image"), System.Drawing.Image)
        Me.SnapOnIconMenu.Name = "SnapOnIconMenu"
        Me.SnapOnIconMenu.Size = New System.Drawing.Size(277, 22)
        Me.SnapOnIconMenu.Text = "Snap On Icon"
        Me.SnapOnIconMenu.Visible = False
        '
        'SnapOffIconMenu
        '
        Me.SnapOffIconMenu.Image = CType(resources.GetObject("SnapOffIconMenu.Image"), System.Drawing.Image)
        Me.SnapOffIconMenu.Name = "SnapOffIconMenu"
        Me.SnapOffIconMenu.Size = New System.Drawing.Size(277, 22)
        Me.SnapOffIconMenu.Text = "Snap Off Icon"
        Me.SnapOffIconMenu.Visible = False
        '
        'StatusStrip
        '
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InstructionStatusBar, Me.NumberOfStiches, Me.XPosStatusBar, Me.YPosStatusBar})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 526)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Size = New System.Drawing.Size(1024, 24)
        Me.StatusStrip.TabIndex = 7
        Me.StatusStrip.Text = "StatusStrip"
        '
        'InstructionStatusBar
        '
        Me.InstructionStatusBar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.InstructionStatusBar.Name = "InstructionStatusBar"
        Me.InstructionStatusBar.Size = New System.Drawing.Size(815, 19)
        Me.InstructionStatusBar.Spring = True
        Me.InstructionStatusBar.Text = "Status"
        Me.InstructionStatusBar.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NumberOfStiches
        '
        Me.NumberOfStiches.AutoSize = False
        Me.NumberOfStiches.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.NumberOfStiches.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.NumberOfStiches.Name = "NumberOfStiches"
        Me.NumberOfStiches.Size = New System.Drawing.Size(60, 19)
        '
        'XPosStatusBar
        '
        Me.XPosStatusBar.AutoSize = False
        Me.XPosStatusBar.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.XPosStatusBar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.XPosStatusBar.Name = "XPosStatusBar"
        Me.XPosStatusBar.Size = New System.Drawing.Size(65, 19)
        '
        'YPosStatusBar
        '
        Me.YPosStatusBar.AutoSize = False
        Me.YPosStatusBar.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.YPosStatusBar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.YPosStatusBar.Name = "YPosStatusBar"
        Me.YPosStatusBar.Size = New System.Drawing.Size(69, 19)
        '
        'TopForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1024, 550)
        Me.Controls.Add(Me.ToolStrip)
        Me.Controls.Add(Me.MenuStrip)
        Me.Controls.Add(Me.StatusStrip)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip
        Me.Name = "TopForm"
        Me.Text = "QuadaFen"
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        Me.ToolStrip.ResumeLayout(False)
        Me.ToolStrip.PerformLayout()
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
