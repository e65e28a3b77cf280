<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NewLevelForm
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
        Me.xCancelButton = New System.Windows.Forms.Button()
        Me.xNormalRadioButton = New System.Windows.Forms.RadioButton()
        Me.xMediumRadioButton = New System.Windows.Forms.RadioButton()
        Me.xSmallRadioButton = New System.Windows.Forms.RadioButton()
        Me.xLargeRadioButton = New System.Windows.Forms.RadioButton()
        Me.xWideRadioButton = New System.Windows.Forms.RadioButton()
        Me.xUltraRadioButton = New System.Windows.Forms.RadioButton()
        Me.xGreatRadioButton = New System.Windows.Forms.RadioButton()
        Me.xTallRadioButton = New System.Windows.Forms.RadioButton()
        Me.xCustomRadioButton = New System.Windows.Forms.RadioButton()
        Me.xCustomGroupBox = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.xHeightTextBox = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.xWidthTextBox = New System.Windows.Forms.TextBox()
        Me.xCreateButton = New System.Windows.Forms.Button()
        Me.xCustomGroupBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'xCancelButton
        '
        Me.xCancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.xCancelButton.Location = New System.Drawing.Point(12, 252)
        Me.xCancelButton.Name = "xCancelButton"
        Me.xCancelButton.Size = New System.Drawing.Size(88, 29)
        Me.xCancelButton.TabIndex = 0
        Me.xCancelButton.Text = "Cancel"
        Me.xCancelButton.UseVisualStyleBackColor = True
        '
        'xNormalRadioButton
        '
        Me.xNormalRadioButton.AutoSize = True
        Me.xNormalRadioButton.Checked = True
        Me.xNormalRadioButton.Location = New System.Drawing.Point(12, 12)
        Me.xNormalRadioButton.Name = "xNormalRadioButton"
        Me.xNormalRadioButton.Size = New System.Drawing.Size(89, 23)
        Me.xNormalRadioButton.TabIndex = 1
        Me.xNormalRadioButton.TabStop = True
        Me.xNormalRadioButton.Text = "200x200"
        Me.xNormalRadioButton.UseVisualStyleBackColor = True
        '
        'xMediumRadioButton
        '
        Me.xMediumRadioButton.AutoSize = True
        Me.xMediumRadioButton.Location = New System.Drawing.Point(12, 70)
        Me.xMediumRadioButton.Name = "xMediumRadioButton"
        Me.xMediumRadioButton.Size = New System.Drawing.Size(71, 23)
        Me.xMediumRadioButton.TabIndex = 3
        Me.xMediumRadioButton.Text = "50x50"
        Me.xMediumRadioButton.UseVisualStyleBackColor = True
        '
        'xSmallRadioButton
        '
        Me.xSmallRadioButton.AutoSize = True
        Me.xSmallRadioButton.Location = New System.Drawing.Point(12, 99)
        Me.xSmallRadioButton.Name = "xSmallRadioButton"
        Me.xSmallRadioButton.Size = New System.Drawing.Size(71, 23)
        Me.xSmallRadioButton.TabIndex = 4
        Me.xSmallRadioButton.Text = "25x25"
        Me.xSmallRadioButton.UseVisualStyleBackColor = True
        '
        'xLargeRadioButton
        '
        Me.xLargeRadioButton.AutoSize = True
        Me.xLargeRadioButton.Location = New System.Drawing.Point(12, 41)
        Me.xLargeRadioButton.Name = "xLargeRadioButton"
        Me.xLargeRadioButton.Size = New System.Drawing.Size(89, 23)
        Me.xLargeRadioButton.TabIndex = 2
        Me.xLargeRadioButton.Text = "100x100"
        Me.xLargeRadioButton.UseVisualStyleBackColor = True
        '
        'xWideRadioButton
        '
        Me.xWideRadioButton.AutoSize = True
        Me.xWideRadioButton.Location = New System.Drawing.Point(107, 70)
        Me.xWideRadioButton.Name = "xWideRadioButton"
        Me.xWideRadioButton.Size = New System.Drawing.Size(80, 23)
        Me.xWideRadioButton.TabIndex = 7
        Me.xWideRadioButton.Text = "400x50"
        Me.xWideRadioButton.UseVisualStyleBackColor = True
        '
        'xUltraRadioButton
        '
        Me.xUltraRadioButton.AutoSize = True
        Me.xUltraRadioButton.Location = New System.Drawing.Point(107, 12)
        Me.xUltraRadioButton.Name = "xUltraRadioButton"
        Me.xUltraRadioButton.Size = New System.Drawing.Size(80, 23)
        Me.xUltraRadioButton.TabIndex = 5
        Me.xUltraRadioButton.Text = "636x50"
        Me.xUltraRadioButton.UseVisualStyleBackColor = True
        '
        'xGreatRadioButton
        '
        Me.xGreatRadioButton.AutoSize = True
        Me.xGreatRadioButton.Location = New System.Drawing.Point(107, 41)
        Me.xGreatRadioButton.Name = "xGreatRadioButton"
        Me.xGreatRadioButton.Size = New System.Drawing.Size(89, 23)
        Me.xGreatRadioButton.TabIndex = 6
        Me.xGreatRadioButton.Text = "400x200"
        Me.xGreatRadioButton.UseVisualStyleBackColor = True
        '
        'xTallRadioButton
        '
        Me.xTallRadioButton.AutoSize = True
        Me.xTallRadioButton.Location = New System.Drawing.Point(107, 99)
        Me.xTallRadioButton.Name = "xTallRadioButton"
        Me.xTallRadioButton.Size = New System.Drawing.Size(89, 23)
        Me.xTallRadioButton.TabIndex = 8
        Me.xTallRadioButton.Text = "100x400"
        Me.xTallRadioButton.UseVisualStyleBackColor = True
        '
        'xCustomRadioButton
        '
        Me.xCustomRadioButton.AutoSize = True
        Me.xCustomRadioButton.Location = New System.Drawing.Point(12, 128)
        Me.xCustomRadioButton.Name = "xCustomRadioButton"
        Me.xCustomRadioButton.Size = New System.Drawing.Size(81, 23)
        Me.xCustomRadioButton.TabIndex = 9
        Me.xCustomRadioButton.Text = "Custom"
        Me.xCustomRadioButton.UseVisualStyleBackColor = True
        '
        'xCustomGroupBox
        '
        Me.xCustomGroupBox.Controls.Add(Me.Label2)
        Me.xCustomGroupBox.Controls.Add(Me.xHeightTextBox)
        Me.xCustomGroupBox.Controls.Add(Me.Label1)
        Me.xCustomGroupBox.Controls.Add(Me.xWidthTextBox)
        Me.xCustomGroupBox.Enabled = False
        Me.xCustomGroupBox.Location = New System.Drawing.Point(12, 157)
        Me.xCustomGroupBox.Name = "xCustomGroupBox"
        Me.xCustomGroupBox.Size = New System.Drawing.Size(184, 89)
        Me.xCustomGroupBox.TabIndex = 10
        Me.xCustomGroupBox.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 55)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(55, 19)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Height"
        '
        'xHeightTextBox
        '
        Me.xHeightTextBox.Location = New System.Drawing.Point(75, 52)
        Me.xHeightTextBox.Name = "xHeightTextBox"
        Me.xHeightTextBox.Size = New System.Drawing.Size(100, 27)
        Me.xHeightTextBox.TabIndex = 11
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 19)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Width"
        '
        'xWidthTextBox
        '
        Me.xWidthTextBox.Location = New System.Drawing.Point(75, 19)
        Me.xWidthTextBox.Name = "xWidthTextBox"
        Me.xWidthTextBox.Size = New System.Drawing.Size(100, 27)
        Me.xWidthTextBox.TabIndex = 10
        '
        'xCreateButton
        '
        Me.xCreateButton.Location = New System.Drawing.Point(108, 252)
        Me.xCreateButton.Name = "xCreateButton"
        Me.xCreateButton.Size = New System.Drawing.Size(88, 29)
        Me.xCreateButton.TabIndex = 11
        Me.xCreateButton.Text = "Create"
        Me.xCreateButton.UseVisualStyleBackColor = True
        '
        'NewLevelForm
        '
        Me.AcceptButton = Me.xCreateButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 19.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.xCancelButton
        Me.ClientSize = New System.Drawing.Size(208, 293)
        Me.ControlBox = False
        Me.Controls.Add(Me.xCreateButton)
        Me.Controls.Add(Me.xCustomGroupBox)
        Me.Controls.Add(Me.xCustomRadioButton)
        Me.Controls.Add(Me.xTallRadioButton)
        Me.Controls.Add(Me.xGreatRadioButton)
        Me.Controls.Add(Me.xUltraRadioButton)
        Me.Controls.Add(Me.xWideRadioButton)
        Me.Controls.Add(Me.xLargeRadioButton)
        Me.Controls.Add(Me.xSmallRadioButton)
        Me.Controls.Add(Me.xMediumRadioButton)
        Me.Controls.Add(Me.xNormalRadioButton)
        Me.Controls.Add(Me.xCancelButton)
        Me.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "NewLevelForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "New Level"
        Me.xCustomGroupBox.ResumeLayout(False)
        Me.xCustomGroupBox.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents xCancelButton As System.Windows.Forms.Button
    Friend WithEvents xNormalRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents xMediumRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents xSmallRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents xLargeRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents xWideRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents xUltraRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents xGreatRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents xTallRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents xCustomRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents xCustomGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents xHeightTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents xWidthTextBox As System.Windows.Forms.TextBox
    Friend WithEvents xCreateButton As System.Windows.Forms.Button
End Class
