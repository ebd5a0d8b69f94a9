<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditPatternPointsDialog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EditPatternPointsDialog))
        Me.AutoButton = New System.Windows.Forms.Button()
        Me.ManualButton = New System.Windows.Forms.Button()
        Me.FillPointsDataGridView = New System.Windows.Forms.DataGridView()
        Me.UpdateButton = New System.Windows.Forms.Button()
        CType(Me.FillPointsDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'AutoButton
        '
        Me.AutoButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AutoButton.Location = New System.Drawing.Point(365, 478)
        Me.AutoButton.Name = "AutoButton"
        Me.AutoButton.Size = New System.Drawing.Size(67, 23)
        Me.AutoButton.TabIndex = 0
        Me.AutoButton.Text = "Auto"
        '
        'ManualButton
        '
        Me.ManualButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ManualButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ManualButton.Location = New System.Drawing.Point(438, 478)
        Me.ManualButton.Name = "ManualButton"
        Me.ManualButton.Size = New System.Drawing.Size(67, 23)
        Me.ManualButton.TabIndex = 1
        Me.ManualButton.Text = "Manual"
        '
        'FillPointsDataGridView
        '
        Me.FillPointsDataGridView.AllowUserToAddRows = False
        Me.FillPointsDataGridView.AllowUserToDeleteRows = False
        Me.FillPointsDataGridView.AllowUserToResizeColumns = False
        Me.FillPointsDataGridView.AllowUserToResizeRows = False
        Me.FillPointsDataGridView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FillPointsDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.FillPointsDataGridView.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.FillPointsDataGridView.Location = New System.Drawing.Point(12, 12)
        Me.FillPointsDataGridView.Name = "FillPointsDataGridView"
        Me.FillPointsDataGridView.Size = New System.Drawing.Size(493, 454)
        Me.FillPointsDataGridView.TabIndex = 1
        '
        'UpdateButton
        '
        Me.UpdateButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UpdateButton.Location = New System.Drawing.Point(12, 478)
        Me.UpdateButton.Name = "UpdateButton"
        Me.UpdateButton.Size = New System.Drawing.Size(67, 23)
        Me.UpdateButton.TabIndex = 2
        Me.UpdateButton.Text = "Update"
        '
        'EditPatternPointsDialog
        '
        Me.AcceptButton = Me.AutoButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CancelButton = Me.ManualButton
        Me.ClientSize = New System.Drawing.Size(517, 513)
        Me.Controls.Add(Me.UpdateButton)
        Me.Controls.Add(Me.ManualButton)
        Me.Controls.Add(Me.AutoButton)
        Me.Controls.Add(Me.FillPointsDataGridView)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "EditPatternPointsDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Edit Fill Pattern Points"
        CType(Me.FillPointsDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents AutoButton As Button
    Friend WithEvents ManualButton As Button
    Friend WithEvents FillPointsDataGridView As DataGridView
    Friend WithEvents UpdateButton As Button
End Class
