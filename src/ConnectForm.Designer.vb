<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ConnectForm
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
        Me.xLevelTextBox = New System.Windows.Forms.TextBox()
        Me.xLevelLabel = New System.Windows.Forms.Label()
        Me.xEditLabel = New System.Windows.Forms.Label()
        Me.xEditTextBox = New System.Windows.Forms.TextBox()
        Me.xCancelButton = New System.Windows.Forms.Button()
        Me.xConnectButton = New System.Windows.Forms.Button()
        Me.xLiveCheckBox = New System.Windows.Forms.CheckBox()
        Me.xErrorLabel = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'xLevelTextBox
        '
        Me.xLevelTextBox.Location = New System.Drawing.Point(104, 42)
        Me.xLevelTextBox.Name = "xLevelTextBox"
        Me.xLevelTextBox.Size = New System.Drawing.Size(156, 27)
        Me.xLevelTextBox.TabIndex = 0
        '
        'xLevelLabel
        '
        Me.xLevelLabel.AutoSize = True
        Me.xLevelLabel.Location = New System.Drawing.Point(12, 45)
        Me.xLevelLabel.Name = "xLevelLabel"
        Me.xLevelLabel.Size = New System.Drawing.Size(73, 19)
        Me.xLevelLabel.TabIndex = 1
        Me.xLevelLabel.Text = "Level ID:"
        '
        'xEditLabel
        '
        Me.xEditLabel.AutoSize = True
        Me.xEditLabel.Location = New System.Drawing.Point(12, 78)
        Me.xEditLabel.Name = "xEditLabel"
        Me.xEditLabel.Size = New System.Drawing.Size(72, 19)
        Me.xEditLabel.TabIndex = 3
        Me.xEditLabel.Text = "Edit Key:"
        '
        'xEditTextBox
        '
        Me.xEditTextBox.Location = New System.Drawing.Point(104, 75)
        Me.xEditTextBox.Name = "xEditTextBox"
        Me.xEditTextBox.Size = New System.Drawing.Size(156, 27)
        Me.xEditTextBox.TabIndex = 2
        '
        'xCancelButton
        '
        Me.xCancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.xCancelButton.Location = New System.Drawing.Point(185, 108)
        Me.xCancelButton.Name = "xCancelButton"
        Me.xCancelButton.Size = New System.Drawing.Size(75, 28)
        Me.xCancelButton.TabIndex = 4
        Me.xCancelButton.Text = "Cancel"
        Me.xCancelButton.UseVisualStyleBackColor = True
        '
        'xConnectButton
        '
        Me.xConnectButton.Location = New System.Drawing.Point(104, 108)
        Me.xConnectButton.Name = "xConnectButton"
        Me.xConnectButton.Size = New System.Drawing.Size(75, 28)
        Me.xConnectButton.TabIndex = 5
        Me.xConnectButton.Text = "Connect"
        Me.xConnectButton.UseVisualStyleBackColor = True
        '
        'xLiveCheckBox
        '
        Me.xLiveCheckBox.AutoSize = True
        Me.xLiveCheckBox.Location = New System.Drawing.Point(16, 112)
        Me.xLiveCheckBox.Name = "xLiveCheckBox"
        Me.xLiveCheckBox.Size = New System.Drawing.Size(56, 23)
        Me.xLiveCheckBox.TabIndex = 6
        Me.xLiveCheckBox.Text = "Live"
        Me.xLiveCheckBox.UseVisualStyleBackColor = True
        '
        'xErrorLabel
        '
        Me.xErrorLabel.AutoSize = True
        Me.xErrorLabel.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.xErrorLabel.ForeColor = System.Drawing.Color.Red
        Me.xErrorLabel.Location = New System.Drawing.Point(30, 11)
        Me.xErrorLabel.Name = "xErrorLabel"
        Me.xErrorLabel.Size = New System.Drawing.Size(215, 17)
        Me.xErrorLabel.TabIndex = 7
        Me.xErrorLabel.Text = "Could not connect to the level"
        Me.xErrorLabel.Visible = False
        '
        'ConnectForm
        '
        Me.AcceptButton = Me.xConnectButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 19.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.xCancelButton
        Me.ClientSize = New System.Drawing.Size(274, 155)
        Me.ControlBox = False
        Me.Controls.Add(Me.xErrorLabel)
        Me.Controls.Add(Me.xLiveCheckBox)
        Me.Controls.Add(Me.xConnectButton)
        Me.Controls.Add(Me.xCancelButton)
        Me.Controls.Add(Me.xEditLabel)
        Me.Controls.Add(Me.xEditTextBox)
        Me.Controls.Add(Me.xLevelLabel)
        Me.Controls.Add(Me.xLevelTextBox)
        Me.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ConnectForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Conect to a level"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents xLevelTextBox As System.Windows.Forms.TextBox
    Friend WithEvents xLevelLabel As System.Windows.Forms.Label
    Friend WithEvents xEditLabel As System.Windows.Forms.Label
    Friend WithEvents xEditTextBox As System.Windows.Forms.TextBox
    Friend WithEvents xCancelButton As System.Windows.Forms.Button
    Friend WithEvents xConnectButton As System.Windows.Forms.Button
    Friend WithEvents xLiveCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents xErrorLabel As System.Windows.Forms.Label
End Class
