<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SectionSorting
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SectionSorting))
        Me.SectionsDataGridView = New System.Windows.Forms.DataGridView()
        Me.ShownCheckBox = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.SectionID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FillDirectionColumn = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.StartPathColumn = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.StartEndDirectionColumn = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.PanLeftButton = New System.Windows.Forms.Button()
        Me.PanRightButton = New System.Windows.Forms.Button()
        Me.PanDownButton = New System.Windows.Forms.Button()
        Me.PanUpButton = New System.Windows.Forms.Button()
        Me.ZoomOutButton = New System.Windows.Forms.Button()
        Me.ZoomInButton = New System.Windows.Forms.Button()
        Me.AutoRadioButton = New System.Windows.Forms.RadioButton()
        Me.ManualRadioButton = New System.Windows.Forms.RadioButton()
        Me.CombineSectionsButton = New System.Windows.Forms.Button()
        Me.DownButton = New System.Windows.Forms.Button()
        Me.UpButton = New System.Windows.Forms.Button()
        Me.UndoButton = New System.Windows.Forms.Button()
        Me.RedoButton = New System.Windows.Forms.Button()
        Me.UpdateButton = New System.Windows.Forms.Button()
        Me.SelectAllButton = New System.Windows.Forms.Button()
        Me.UnselectAllButton = New System.Windows.Forms.Button()
        CType(Me.SectionsDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SectionsDataGridView
        '
        Me.SectionsDataGridView.AllowDrop = True
        Me.SectionsDataGridView.AllowUserToAddRows = False
        Me.SectionsDataGridView.AllowUserToDeleteRows = False
        Me.SectionsDataGridView.AllowUserToResizeColumns = False
        Me.SectionsDataGridView.AllowUserToResizeRows = False
        Me.SectionsDataGridView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SectionsDataGridView.CausesValidation = False
        Me.SectionsDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.SectionsDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ShownCheckBox, Me.SectionID, Me.FillDirectionColumn, Me.StartPathColumn, Me.StartEndDirectionColumn})
        Me.SectionsDataGridView.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.SectionsDataGridView.Location = New System.Drawing.Point(12, 12)
        Me.SectionsDataGridView.Name = "SectionsDataGridView"
        Me.SectionsDataGridView.Size = New System.Drawing.Size(353, 233)
        Me.SectionsDataGridView.TabIndex = 5
        '
        'ShownCheckBox
        '
        Me.ShownCheckBox.HeaderText = ""
        Me.ShownCheckBox.Name = "ShownCheckBox"
        Me.ShownCheckBox.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ShownCheckBox.Width = 25
        '
        'SectionID
        '
        Me.SectionID.HeaderText = "SectionID"
        Me.SectionID.Name = "SectionID"
        Me.SectionID.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.SectionID.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.SectionID.Width = 60
        '
        'FillDirectionColumn
        '
        Me.FillDirectionColumn.HeaderText = "Fill Direction"
        Me.FillDirectionColumn.Name = "FillDirectionColumn"
        Me.FillDirectionColumn.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.FillDirectionColumn.Width = 68
        '
        'StartPathColumn
        '
        Me.StartPathColumn.HeaderText = "Start Path"
        Me.StartPathColumn.Name = "StartPathColumn"
        Me.StartPathColumn.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.StartPathColumn.Width = 68
        '
        'StartEndDirectionColumn
        '
        Me.StartEndDirectionColumn.HeaderText = "Start End Direction"
        Me.StartEndDirectionColumn.Name = "StartEndDirectionColumn"
        Me.StartEndDirectionColumn.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.StartEndDirectionColumn.Width = 68
        '
        'PanLeftButton
        '
        Me.PanLeftButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PanLeftButton.BackgroundImage = CType(resources.GetObject("PanLeftButton.BackgroundImage"), System.Drawing.Image)
        Me.PanLeftButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PanLeftButton.Location = New System.Drawing.Point(171, 310)
        Me.PanLeftButton.Name = "PanLeftButton"
        Me.PanLeftButton.Size = New System.Drawing.Size(34, 34)
        Me.PanLeftButton.TabIndex = 38
        Me.PanLeftButton.UseVisualStyleBackColor = True
        '
        'PanRightButton
        '
        Me.PanRightButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PanRightButton.BackgroundImage = CType(resources.GetObject("PanRightButton.BackgroundImage"), System.Drawing.Image)
        Me.PanRightButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PanRightButton.Location = New System.Drawing.Point(249, 310)
        Me.PanRightButton.Name = "PanRightButton"
        Me.PanRightButton.Size = New System.Drawing.Size(34, 34)
        Me.PanRightButton.TabIndex = 37
        Me.PanRightButton.UseVisualStyleBackColor = True
        '
        'PanDownButton
        '
        Me.PanDownButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PanDownButton.BackgroundImage = CType(resources.GetObject("PanDownButton.BackgroundImage"), System.Drawing.Image)
        Me.PanDownButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PanDownButton.Location = New System.Drawing.Point(210, 330)
        Me.PanDownButton.Name = "PanDownButton"
        Me.PanDownButton.Size = New System.Drawing.Size(34, 34)
        Me.PanDownButton.TabIndex = 36
        Me.PanDownButton.UseVisualStyleBackColor = True
        '
        'PanUpButton
        '
        Me.PanUpButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PanUpButton.BackgroundImage = CType(resources.GetObject("PanUpButton.BackgroundImage"), System.Drawing.Image)
        Me.PanUpButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PanUpButton.Location = New System.Drawing.Point(210, 290)
        Me.PanUpButton.Name = "PanUpButton"
        Me.PanUpButton.Size = New System.Drawing.Size(34, 34)
        Me.PanUpButton.TabIndex = 35
        Me.PanUpButton.UseVisualStyleBackColor = True
        '
        'ZoomOutButton
        '
        Me.ZoomOutButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ZoomOutButton.BackgroundImage = CType(resources.GetObject("ZoomOutButton.BackgroundImage"), System.Drawing.Image)
        Me.ZoomOutButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ZoomOutButton.Location = New System.Drawing.Point(293, 293)
        Me.ZoomOutButton.Name = "ZoomOutButton"
        Me.ZoomOutButton.Size = New System.Drawing.Size(34, 34)
        Me.ZoomOutButton.TabIndex = 34
        Me.ZoomOutButton.UseVisualStyleBackColor = True
        '
        'ZoomInButton
        '
        Me.ZoomInButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ZoomInButton.BackgroundImage = CType(resources.GetObject("ZoomInButton.BackgroundImage"), System.Drawing.Image)
        Me.ZoomInButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ZoomInButton.Location = New System.Drawing.Point(331, 293)
        Me.ZoomInButton.Name = "ZoomInButton"
        Me.ZoomInButton.Size = New System.Drawing.Size(34, 34)
        Me.ZoomInButton.TabIndex = 33
        Me.ZoomInButton.UseVisualStyleBackColor = True
        '
        'AutoRadioButton
        '
        Me.AutoRadioButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AutoRadioButton.AutoSize = True
        Me.AutoRadioButton.Checked = True
        Me.AutoRadioButton.Location = New System.Drawing.Point(246, 259)
        Me.AutoRadioButton.Name = "AutoRadioButton"
        Me.AutoRadioButton.Size = New System.Drawing.Size(47, 17)
        Me.AutoRadioButton.TabIndex = 39
        Me.AutoRadioButton.TabStop = True
        Me.AutoRadioButton.Text = "Auto"
        Me.AutoRadioButton.UseVisualStyleBackColor = True
        '
        'ManualRadioButton
        '
        Me.ManualRadioButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ManualRadioButton.AutoSize = True
        Me.ManualRadioButton.Location = New System.Drawing.Point(299, 259)
        Me.ManualRadioButton.Name = "ManualRadioButton"
        Me.ManualRadioButton.Size = New System.Drawing.Size(60, 17)
        Me.ManualRadioButton.TabIndex = 40
        Me.ManualRadioButton.Text = "Manual"
        Me.ManualRadioButton.UseVisualStyleBackColor = True
        '
        'CombineSectionsButton
        '
        Me.CombineSectionsButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CombineSectionsButton.Location = New System.Drawing.Point(118, 257)
        Me.CombineSectionsButton.Name = "CombineSectionsButton"
        Me.CombineSectionsButton.Size = New System.Drawing.Size(111, 23)
        Me.CombineSectionsButton.TabIndex = 41
        Me.CombineSectionsButton.Text = "CombineSections"
        '
        'DownButton
        '
        Me.DownButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DownButton.BackgroundImage = CType(resources.GetObject("DownButton.BackgroundImage"), System.Drawing.Image)
        Me.DownButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.DownButton.Location = New System.Drawing.Point(27, 253)
        Me.DownButton.Name = "DownButton"
        Me.DownButton.Size = New System.Drawing.Size(34, 34)
        Me.DownButton.TabIndex = 43
        Me.DownButton.UseVisualStyleBackColor = True
        '
        'UpButton
        '
        Me.UpButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UpButton.BackgroundImage = CType(resources.GetObject("UpButton.BackgroundImage"), System.Drawing.Image)
        Me.UpButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.UpButton.Location = New System.Drawing.Point(65, 253)
        Me.UpButton.Name = "UpButton"
        Me.UpButton.Size = New System.Drawing.Size(34, 34)
        Me.UpButton.TabIndex = 42
        Me.UpButton.UseVisualStyleBackColor = True
        '
        'UndoButton
        '
        Me.UndoButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UndoButton.BackgroundImage = CType(resources.GetObject("UndoButton.BackgroundImage"), System.Drawing.Image)
        Me.UndoButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.UndoButton.Location = New System.Drawing.Point(293, 333)
        Me.UndoButton.Name = "UndoButton"
        Me.UndoButton.Size = New System.Drawing.Size(34, 34)
        Me.UndoButton.TabIndex = 45
        Me.UndoButton.UseVisualStyleBackColor = True
        '
        'RedoButton
        '
        Me.RedoButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RedoButton.BackgroundImage = CType(resources.GetObject("RedoButton.BackgroundImage"), System.Drawing.Image)
        Me.RedoButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.RedoButton.Location = New System.Drawing.Point(331, 333)
        Me.RedoButton.Name = "RedoButton"
        Me.RedoButton.Size = New System.Drawing.Size(34, 34)
        Me.RedoButton.TabIndex = 44
        Me.RedoButton.UseVisualStyleBackColor = True
        '
        'UpdateButton
        '
        Me.UpdateButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UpdateButton.Location = New System.Drawing.Point(27, 293)
        Me.UpdateButton.Name = "UpdateButton"
        Me.UpdateButton.Size = New System.Drawing.Size(72, 23)
        Me.UpdateButton.TabIndex = 46
        Me.UpdateButton.Text = "Update"
        '
        'SelectAllButton
        '
        Me.SelectAllButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SelectAllButton.Location = New System.Drawing.Point(27, 321)
        Me.SelectAllButton.Name = "SelectAllButton"
        Me.SelectAllButton.Size = New System.Drawing.Size(72, 23)
        Me.SelectAllButton.TabIndex = 47
        Me.SelectAllButton.Text = "Select All"
        '
        'UnselectAllButton
        '
        Me.UnselectAllButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UnselectAllButton.Location = New System.Drawing.Point(27, 350)
        Me.UnselectAllButton.Name = "UnselectAllButton"
        Me.UnselectAllButton.Size = New System.Drawing.Size(72, 23)
        Me.UnselectAllButton.TabIndex = 48
        Me.UnselectAllButton.Text = "Unselect All"
        '
        'SectionSorting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(378, 376)
        Me.Controls.Add(Me.UnselectAllButton)
        Me.Controls.Add(Me.SelectAllButton)
        Me.Controls.Add(Me.UpdateButton)
        Me.Controls.Add(Me.UndoButton)
        Me.Controls.Add(Me.RedoButton)
        Me.Controls.Add(Me.DownButton)
        Me.Controls.Add(Me.UpButton)
        Me.Controls.Add(Me.CombineSectionsButton)
        Me.Controls.Add(Me.ManualRadioButton)
        Me.Controls.Add(Me.AutoRadioButton)
        Me.Controls.Add(Me.PanLeftButton)
        Me.Controls.Add(Me.PanRightButton)
        Me.Controls.Add(Me.PanDownButton)
        Me.Controls.Add(Me.PanUpButton)
        Me.Controls.Add(Me.ZoomOutButton)
        Me.Controls.Add(Me.ZoomInButton)
        Me.Controls.Add(Me.SectionsDataGridView)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "SectionSorting"
        Me.Text = "SectionSorting"
        CType(Me.SectionsDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SectionsDataGridView As System.Windows.Forms.DataGridView
    Friend WithEvents PanLeftButton As System.Windows.Forms.Button
    Friend WithEvents PanRightButton As System.Windows.Forms.Button
    Friend WithEvents PanDownButton As System.Windows.Forms.Button
    Friend WithEvents PanUpButton As System.Windows.Forms.Button
    Friend WithEvents ZoomOutButton As System.Windows.Forms.Button
    Friend WithEvents ZoomInButton As System.Windows.Forms.Button
    Friend WithEvents AutoRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents ManualRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents CombineSectionsButton As System.Windows.Forms.Button
    Friend WithEvents DownButton As System.Windows.Forms.Button
    Friend WithEvents UpButton As System.Windows.Forms.Button
    Friend WithEvents UndoButton As System.Windows.Forms.Button
    Friend WithEvents RedoButton As System.Windows.Forms.Button
    Friend WithEvents UpdateButton As System.Windows.Forms.Button
    Friend WithEvents SelectAllButton As System.Windows.Forms.Button
    Friend WithEvents UnselectAllButton As System.Windows.Forms.Button
    Friend WithEvents ShownCheckBox As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents SectionID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FillDirectionColumn As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents StartPathColumn As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents StartEndDirectionColumn As System.Windows.Forms.DataGridViewButtonColumn
End Class
