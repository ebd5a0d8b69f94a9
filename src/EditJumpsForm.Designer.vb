<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditJumpsForm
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
        Me.AutoRadioButton = New System.Windows.Forms.RadioButton()
        Me.ManualRadioButton = New System.Windows.Forms.RadioButton()
        Me.AddAnchorPointsButton = New System.Windows.Forms.Button()
        Me.ClearAnchorPointsButton = New System.Windows.Forms.Button()
        Me.OKButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'AutoRadioButton
        '
        Me.AutoRadioButton.AutoSize = True
        Me.AutoRadioButton.Checked = True
        Me.AutoRadioButton.Location = New System.Drawing.Point(12, 12)
        Me.AutoRadioButton.Name = "AutoRadioButton"
        Me.AutoRadioButton.Size = New System.Drawing.Size(47, 17)
        Me.AutoRadioButton.TabIndex = 0
        Me.AutoRadioButton.TabStop = True
        Me.AutoRadioButton.Text = "Auto"
        Me.AutoRadioButton.UseVisualStyleBackColor = True
        '
        'ManualRadioButton
        '
        Me.ManualRadioButton.AutoSize = True
        Me.ManualRadioButton.Location = New System.Drawing.Point(65, 12)
        Me.ManualRadioButton.Name = "ManualRadioButton"
        Me.ManualRadioButton.Size = New System.Drawing.Size(60, 17)
        Me.ManualRadioButton.TabIndex = 1
        Me.ManualRadioButton.Text = "Manual"
        Me.ManualRadioButton.UseVisualStyleBackColor = True
        '
        'AddAnchorPointsButton
        '
        Me.AddAnchorPointsButton.Location = New System.Drawing.Point(12, 40)
        Me.AddAnchorPointsButton.Name = "AddAnchorPointsButton"
        Me.AddAnchorPointsButton.Size = New System.Drawing.Size(120, 23)
        Me.AddAnchorPointsButton.TabIndex = 2
        Me.AddAnchorPointsButton.Text = "Add Anchor Points"
        Me.AddAnchorPointsButton.UseVisualStyleBackColor = True
        '
        'ClearAnchorPointsButton
        '
        Me.ClearAnchorPointsButton.Location = New System.Drawing.Point(138, 40)
        Me.ClearAnchorPointsButton.Name = "ClearAnchorPointsButton"
        Me.ClearAnchorPointsButton.Size = New System.Drawing.Size(120, 23)
        Me.ClearAnchorPointsButton.TabIndex = 3
        Me.ClearAnchorPointsButton.Text = "Clear Anchor Points"
        Me.ClearAnchorPointsButton.UseVisualStyleBackColor = True
        '
        'OKButton
        '
        Me.OKButton.Location = New System.Drawing.Point(183, 75)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(75, 23)
        Me.OKButton.TabIndex = 4
        Me.OKButton.Text = "OK"
        Me.OKButton.UseVisualStyleBackColor = True
        '
        'EditJumpsForm
        '
        Me.AcceptButton = Me.OKButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(270, 110)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.ClearAnchorPointsButton)
        Me.Controls.Add(Me.AddAnchorPointsButton)
        Me.Controls.Add(Me.ManualRadioButton)
        Me.Controls.Add(Me.AutoRadioButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "EditJumpsForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Edit Jump Stitches"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents AutoRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents ManualRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents AddAnchorPointsButton As System.Windows.Forms.Button
    Friend WithEvents ClearAnchorPointsButton As System.Windows.Forms.Button
    Friend WithEvents OKButton As System.Windows.Forms.Button
End Class
