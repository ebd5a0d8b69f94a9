<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LinearPatternForm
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.NumberLabel = New System.Windows.Forms.Label()
        Me.NumberTextBox = New System.Windows.Forms.TextBox()
        Me.XLabel = New System.Windows.Forms.Label()
        Me.XTextBox = New System.Windows.Forms.TextBox()
        Me.YLabel = New System.Windows.Forms.Label()
        Me.YTextBox = New System.Windows.Forms.TextBox()
        Me.PreviewButton = New System.Windows.Forms.Button()
        Me.OKButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'NumberLabel
        '
        Me.NumberLabel.AutoSize = True
        Me.NumberLabel.Location = New System.Drawing.Point(12, 15)
        Me.NumberLabel.Name = "NumberLabel"
        Me.NumberLabel.Text = "Number"
        '
        'NumberTextBox
        '
        Me.NumberTextBox.Location = New System.Drawing.Point(90, 12)
        Me.NumberTextBox.Name = "NumberTextBox"
        Me.NumberTextBox.Size = New System.Drawing.Size(70, 20)
        Me.NumberTextBox.TabIndex = 0
        '
        'XLabel
        '
        Me.XLabel.AutoSize = True
        Me.XLabel.Location = New System.Drawing.Point(12, 41)
        Me.XLabel.Name = "XLabel"
        Me.XLabel.Text = "X Step"
        '
        'XTextBox
        '
        Me.XTextBox.Location = New System.Drawing.Point(90, 38)
        Me.XTextBox.Name = "XTextBox"
        Me.XTextBox.Size = New System.Drawing.Size(70, 20)
        Me.XTextBox.TabIndex = 1
        '
        'YLabel
        '
        Me.YLabel.AutoSize = True
        Me.YLabel.Location = New System.Drawing.Point(12, 67)
        Me.YLabel.Name = "YLabel"
        Me.YLabel.Text = "Y Step"
        '
        'YTextBox
        '
        Me.YTextBox.Location = New System.Drawing.Point(90, 64)
        Me.YTextBox.Name = "YTextBox"
        Me.YTextBox.Size = New System.Drawing.Size(70, 20)
        Me.YTextBox.TabIndex = 2
        '
        'PreviewButton
        '
        Me.PreviewButton.Location = New System.Drawing.Point(12, 98)
        Me.PreviewButton.Name = "PreviewButton"
        Me.PreviewButton.Size = New System.Drawing.Size(70, 27)
        Me.PreviewButton.TabIndex = 3
        Me.PreviewButton.Text = "Preview"
        Me.PreviewButton.UseVisualStyleBackColor = True
        '
        'OKButton
        '
        Me.OKButton.Location = New System.Drawing.Point(90, 98)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(70, 27)
        Me.OKButton.TabIndex = 4
        Me.OKButton.Text = "OK"
        Me.OKButton.UseVisualStyleBackColor = True
        '
        'LinearPatternForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(174, 137)
        Me.Controls.Add(Me.NumberLabel)
        Me.Controls.Add(Me.NumberTextBox)
        Me.Controls.Add(Me.XLabel)
        Me.Controls.Add(Me.XTextBox)
        Me.Controls.Add(Me.YLabel)
        Me.Controls.Add(Me.YTextBox)
        Me.Controls.Add(Me.PreviewButton)
        Me.Controls.Add(Me.OKButton)
        Me.Name = "LinearPatternForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Linear Pattern"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents NumberLabel As Label
    Friend WithEvents NumberTextBox As TextBox
    Friend WithEvents XLabel As Label
    Friend WithEvents XTextBox As TextBox
    Friend WithEvents YLabel As Label
    Friend WithEvents YTextBox As TextBox
    Friend WithEvents PreviewButton As Button
    Friend WithEvents OKButton As Button
End Class
