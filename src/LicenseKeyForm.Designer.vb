<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LicenseKeyForm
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
        Me.EmailAddressLabel = New System.Windows.Forms.Label()
        Me.EmailAddressTextBox = New System.Windows.Forms.TextBox()
        Me.LicenseKeyLabel = New System.Windows.Forms.Label()
        Me.LicenseKeyTextBox = New System.Windows.Forms.TextBox()
        Me.OKButton = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'EmailAddressLabel
        '
        Me.EmailAddressLabel.AutoSize = True
        Me.EmailAddressLabel.Location = New System.Drawing.Point(12, 15)
        Me.EmailAddressLabel.Name = "EmailAddressLabel"
        Me.EmailAddressLabel.Size = New System.Drawing.Size(73, 13)
        Me.EmailAddressLabel.TabIndex = 0
        Me.EmailAddressLabel.Text = "Email address"
        '
        'EmailAddressTextBox
        '
        Me.EmailAddressTextBox.Location = New System.Drawing.Point(91, 12)
        Me.EmailAddressTextBox.Name = "EmailAddressTextBox"
        Me.EmailAddressTextBox.Size = New System.Drawing.Size(331, 20)
        Me.EmailAddressTextBox.TabIndex = 1
        '
        'LicenseKeyLabel
        '
        Me.LicenseKeyLabel.AutoSize = True
        Me.LicenseKeyLabel.Location = New System.Drawing.Point(12, 41)
        Me.LicenseKeyLabel.Name = "LicenseKeyLabel"
        Me.LicenseKeyLabel.Size = New System.Drawing.Size(65, 13)
        Me.LicenseKeyLabel.TabIndex = 2
        Me.LicenseKeyLabel.Text = "License key"
        '
        'LicenseKeyTextBox
        '
        Me.LicenseKeyTextBox.Location = New System.Drawing.Point(91, 38)
        Me.LicenseKeyTextBox.Name = "LicenseKeyTextBox"
        Me.LicenseKeyTextBox.Size = New System.Drawing.Size(331, 20)
        Me.LicenseKeyTextBox.TabIndex = 3
        '
        'OKButton
        '
        Me.OKButton.Location = New System.Drawing.Point(266, 70)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(75, 23)
        Me.OKButton.TabIndex = 4
        Me.OKButton.Text = "OK"
        Me.OKButton.UseVisualStyleBackColor = True
        '
        'Cancel_Button
        '
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(347, 70)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(75, 23)
        Me.Cancel_Button.TabIndex = 5
        Me.Cancel_Button.Text = "Cancel"
        Me.Cancel_Button.UseVisualStyleBackColor = True
        '
        'LicenseKeyForm
        '
        Me.AcceptButton = Me.OKButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(434, 105)
        Me.Controls.Add(Me.Cancel_Button)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.LicenseKeyTextBox)
        Me.Controls.Add(Me.LicenseKeyLabel)
        Me.Controls.Add(Me.EmailAddressTextBox)
        Me.Controls.Add(Me.EmailAddressLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LicenseKeyForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Enter License Key"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents EmailAddressLabel As System.Windows.Forms.Label
    Friend WithEvents EmailAddressTextBox As System.Windows.Forms.TextBox
    Friend WithEvents LicenseKeyLabel As System.Windows.Forms.Label
    Friend WithEvents LicenseKeyTextBox As System.Windows.Forms.TextBox
    Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
End Class
