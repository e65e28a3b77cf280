<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LoginForm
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
    Friend WithEvents xLogoPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents xEmailLabel As System.Windows.Forms.Label
    Friend WithEvents xPasswordLabel As System.Windows.Forms.Label
    Friend WithEvents xEmailTextBox As System.Windows.Forms.TextBox
    Friend WithEvents xPasswordTextBox As System.Windows.Forms.TextBox
    Friend WithEvents xLoginButton As System.Windows.Forms.Button
    Friend WithEvents xCancelButton As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LoginForm))
        Me.xLogoPictureBox = New System.Windows.Forms.PictureBox()
        Me.xEmailLabel = New System.Windows.Forms.Label()
        Me.xPasswordLabel = New System.Windows.Forms.Label()
        Me.xEmailTextBox = New System.Windows.Forms.TextBox()
        Me.xPasswordTextBox = New System.Windows.Forms.TextBox()
        Me.xLoginButton = New System.Windows.Forms.Button()
        Me.xCancelButton = New System.Windows.Forms.Button()
        Me.xInvalidLabel = New System.Windows.Forms.Label()
        Me.xRememberCheckBox = New System.Windows.Forms.CheckBox()
        CType(Me.xLogoPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'xLogoPictureBox
        '
        Me.xLogoPictureBox.Image = CType(resources.GetObject("xLogoPictureBox.Image"), System.Drawing.Image)
        Me.xLogoPictureBox.Location = New System.Drawing.Point(0, 0)
        Me.xLogoPictureBox.Name = "xLogoPictureBox"
        Me.xLogoPictureBox.Size = New System.Drawing.Size(165, 193)
        Me.xLogoPictureBox.TabIndex = 0
        Me.xLogoPictureBox.TabStop = False
        '
        'xEmailLabel
        '
        Me.xEmailLabel.Location = New System.Drawing.Point(172, 29)
        Me.xEmailLabel.Name = "xEmailLabel"
        Me.xEmailLabel.Size = New System.Drawing.Size(220, 23)
        Me.xEmailLabel.TabIndex = 0
        Me.xEmailLabel.Text = "&Email"
        Me.xEmailLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'xPasswordLabel
        '
        Me.xPasswordLabel.Location = New System.Drawing.Point(172, 78)
        Me.xPasswordLabel.Name = "xPasswordLabel"
        Me.xPasswordLabel.Size = New System.Drawing.Size(220, 23)
        Me.xPasswordLabel.TabIndex = 2
        Me.xPasswordLabel.Text = "&Password"
        Me.xPasswordLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'xEmailTextBox
        '
        Me.xEmailTextBox.Location = New System.Drawing.Point(174, 49)
        Me.xEmailTextBox.Name = "xEmailTextBox"
        Me.xEmailTextBox.Size = New System.Drawing.Size(220, 20)
        Me.xEmailTextBox.TabIndex = 1
        '
        'xPasswordTextBox
        '
        Me.xPasswordTextBox.Location = New System.Drawing.Point(174, 98)
        Me.xPasswordTextBox.Name = "xPasswordTextBox"
        Me.xPasswordTextBox.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.xPasswordTextBox.Size = New System.Drawing.Size(220, 20)
        Me.xPasswordTextBox.TabIndex = 3
        '
        'xLoginButton
        '
        Me.xLoginButton.Location = New System.Drawing.Point(300, 162)
        Me.xLoginButton.Name = "xLoginButton"
        Me.xLoginButton.Size = New System.Drawing.Size(94, 23)
        Me.xLoginButton.TabIndex = 4
        Me.xLoginButton.Text = "&Log in"
        '
        'xCancelButton
        '
        Me.xCancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.xCancelButton.Location = New System.Drawing.Point(200, 162)
        Me.xCancelButton.Name = "xCancelButton"
        Me.xCancelButton.Size = New System.Drawing.Size(94, 23)
        Me.xCancelButton.TabIndex = 5
        Me.xCancelButton.Text = "&Cancel"
        '
        'xInvalidLabel
        '
        Me.xInvalidLabel.AutoSize = True
        Me.xInvalidLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.xInvalidLabel.ForeColor = System.Drawing.Color.Red
        Me.xInvalidLabel.Location = New System.Drawing.Point(208, 9)
        Me.xInvalidLabel.Name = "xInvalidLabel"
        Me.xInvalidLabel.Size = New System.Drawing.Size(158, 15)
        Me.xInvalidLabel.TabIndex = 6
        Me.xInvalidLabel.Text = "Invalid user information"
        Me.xInvalidLabel.Visible = False
        '
        'xRememberCheckBox
        '
        Me.xRememberCheckBox.AutoSize = True
        Me.xRememberCheckBox.Location = New System.Drawing.Point(175, 133)
        Me.xRememberCheckBox.Name = "xRememberCheckBox"
        Me.xRememberCheckBox.Size = New System.Drawing.Size(94, 17)
        Me.xRememberCheckBox.TabIndex = 7
        Me.xRememberCheckBox.Text = "Remember me"
        Me.xRememberCheckBox.UseVisualStyleBackColor = True
        '
        'LoginForm
        '
        Me.AcceptButton = Me.xLoginButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.xCancelButton
        Me.ClientSize = New System.Drawing.Size(401, 192)
        Me.ControlBox = False
        Me.Controls.Add(Me.xRememberCheckBox)
        Me.Controls.Add(Me.xInvalidLabel)
        Me.Controls.Add(Me.xCancelButton)
        Me.Controls.Add(Me.xLoginButton)
        Me.Controls.Add(Me.xPasswordTextBox)
        Me.Controls.Add(Me.xEmailTextBox)
        Me.Controls.Add(Me.xPasswordLabel)
        Me.Controls.Add(Me.xEmailLabel)
        Me.Controls.Add(Me.xLogoPictureBox)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LoginForm"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Log in to Everybody Edits"
        CType(Me.xLogoPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents xInvalidLabel As System.Windows.Forms.Label
    Friend WithEvents xRememberCheckBox As CheckBox
End Class
