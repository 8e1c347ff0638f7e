<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form2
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.titleLabel = New System.Windows.Forms.Label
        Me.eulaTextBox = New System.Windows.Forms.TextBox
        Me.eulaAcceptButton = New System.Windows.Forms.Button
        Me.eulaDeclineButton = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'titleLabel
        '
        Me.titleLabel.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold)
        Me.titleLabel.Location = New System.Drawing.Point(12, 9)
        Me.titleLabel.Name = "titleLabel"
        Me.titleLabel.Size = New System.Drawing.Size(460, 30)
        Me.titleLabel.Text = "License Utility"
        Me.titleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'eulaTextBox
        '
        Me.eulaTextBox.Location = New System.Drawing.Point(12, 45)
        Me.eulaTextBox.Multiline = True
        Me.eulaTextBox.Name = "eulaTextBox"
        Me.eulaTextBox.ReadOnly = True
        Me.eulaTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.eulaTextBox.Size = New System.Drawing.Size(460, 200)
        Me.eulaTextBox.TabIndex = 0
        Me.eulaTextBox.Text = "License Agreement" & vbCrLf & vbCrLf & "This is placeholder text for the license agreement of the License Utility. " & _
            "Click ""Accept"" to agree to its terms and continue, or ""Decline"" to close the program."
        '
        'eulaAcceptButton
        '
        Me.eulaAcceptButton.Location = New System.Drawing.Point(286, 255)
        Me.eulaAcceptButton.Name = "eulaAcceptButton"
        Me.eulaAcceptButton.Size = New System.Drawing.Size(90, 26)
        Me.eulaAcceptButton.TabIndex = 1
        Me.eulaAcceptButton.Text = "Accept"
        Me.eulaAcceptButton.UseVisualStyleBackColor = True
        '
        'eulaDeclineButton
        '
        Me.eulaDeclineButton.Location = New System.Drawing.Point(382, 255)
        Me.eulaDeclineButton.Name = "eulaDeclineButton"
        Me.eulaDeclineButton.Size = New System.Drawing.Size(90, 26)
        Me.eulaDeclineButton.TabIndex = 2
        Me.eulaDeclineButton.Text = "Decline"
        Me.eulaDeclineButton.UseVisualStyleBackColor = True
        '
        'Form2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(484, 291)
        Me.Controls.Add(Me.titleLabel)
        Me.Controls.Add(Me.eulaTextBox)
        Me.Controls.Add(Me.eulaAcceptButton)
        Me.Controls.Add(Me.eulaDeclineButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "Form2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "License Utility"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents titleLabel As System.Windows.Forms.Label
    Friend WithEvents eulaTextBox As System.Windows.Forms.TextBox
    Friend WithEvents eulaAcceptButton As System.Windows.Forms.Button
    Friend WithEvents eulaDeclineButton As System.Windows.Forms.Button
End Class
