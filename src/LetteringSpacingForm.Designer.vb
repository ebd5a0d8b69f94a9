<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LetteringSpacingForm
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
        Me.SpacingDataGridView = New System.Windows.Forms.DataGridView()
        Me.LetterColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SpacingColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NotStitchedColumn = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.AutoRadioButton = New System.Windows.Forms.RadioButton()
        Me.ManualRadioButton = New System.Windows.Forms.RadioButton()
        Me.OKButton = New System.Windows.Forms.Button()
        CType(Me.SpacingDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SpacingDataGridView
        '
        Me.SpacingDataGridView.AllowUserToAddRows = False
        Me.SpacingDataGridView.AllowUserToDeleteRows = False
        Me.SpacingDataGridView.AllowUserToResizeRows = False
        Me.SpacingDataGridView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SpacingDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.SpacingDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.LetterColumn, Me.SpacingColumn, Me.NotStitchedColumn})
        Me.SpacingDataGridView.Location = New System.Drawing.Point(12, 12)
        Me.SpacingDataGridView.Name = "SpacingDataGridView"
        Me.SpacingDataGridView.RowHeadersVisible = False
        Me.SpacingDataGridView.Size = New System.Drawing.Size(260, 250)
        Me.SpacingDataGridView.TabIndex = 0
        '
        'LetterColumn
        '
        Me.LetterColumn.HeaderText = "Letter"
        Me.LetterColumn.Name = "LetterColumn"
        Me.LetterColumn.ReadOnly = True
        Me.LetterColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.LetterColumn.Width = 60
        '
        'SpacingColumn
        '
        Me.SpacingColumn.HeaderText = "Spacing"
        Me.SpacingColumn.Name = "SpacingColumn"
        Me.SpacingColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.SpacingColumn.Width = 80
        '
        'NotStitchedColumn
        '
        Me.NotStitchedColumn.HeaderText = "Not Stitched"
        Me.NotStitchedColumn.Name = "NotStitchedColumn"
        Me.NotStitchedColumn.Width = 80
        '
        'AutoRadioButton
        '
        Me.AutoRadioButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AutoRadioButton.AutoSize = True
        Me.AutoRadioButton.Checked = True
        Me.AutoRadioButton.Location = New System.Drawing.Point(12, 275)
        Me.AutoRadioButton.Name = "AutoRadioButton"
        Me.AutoRadioButton.Size = New System.Drawing.Size(47, 17)
        Me.AutoRadioButton.TabIndex = 1
        Me.AutoRadioButton.TabStop = True
        Me.AutoRadioButton.Text = "Auto"
        Me.AutoRadioButton.UseVisualStyleBackColor = True
        '
        'ManualRadioButton
        '
        Me.ManualRadioButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ManualRadioButton.AutoSize = True
        Me.ManualRadioButton.Location = New System.Drawing.Point(65, 275)
        Me.ManualRadioButton.Name = "ManualRadioButton"
        Me.ManualRadioButton.Size = New System.Drawing.Size(60, 17)
        Me.ManualRadioButton.TabIndex = 2
        Me.ManualRadioButton.Text = "Manual"
        Me.ManualRadioButton.UseVisualStyleBackColor = True
        '
        'OKButton
        '
        Me.OKButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OKButton.Location = New System.Drawing.Point(197, 272)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(75, 23)
        Me.OKButton.TabIndex = 3
        Me.OKButton.Text = "OK"
        Me.OKButton.UseVisualStyleBackColor = True
        '
        'LetteringSpacingForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(284, 307)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.ManualRadioButton)
        Me.Controls.Add(Me.AutoRadioButton)
        Me.Controls.Add(Me.SpacingDataGridView)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LetteringSpacingForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Lettering Spacing"
        CType(Me.SpacingDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents SpacingDataGridView As System.Windows.Forms.DataGridView
    Friend WithEvents LetterColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SpacingColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NotStitchedColumn As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents AutoRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents ManualRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents OKButton As System.Windows.Forms.Button
End Class
