<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.xStatusStrip = New System.Windows.Forms.StatusStrip()
        Me.xStatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.xStatusProgressBar = New System.Windows.Forms.ToolStripProgressBar()
        Me.xProgressLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.xMenuStrip = New System.Windows.Forms.MenuStrip()
        Me.AccountToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.xLogInMenuButton = New System.Windows.Forms.ToolStripMenuItem()
        Me.xOptionsMenuButton = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.xExitMenuButton = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConnectionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.xConnectMenuButton = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.xSendChangesMenuButton = New System.Windows.Forms.ToolStripMenuItem()
        Me.xLiveEditMenuButton = New System.Windows.Forms.ToolStripMenuItem()
        Me.LevelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.xNewMenuButton = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.xLoadLevelMenuButton = New System.Windows.Forms.ToolStripMenuItem()
        Me.xSaveLevelMenuButton = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.xClearMenuButton = New System.Windows.Forms.ToolStripMenuItem()
        Me.MinimapToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.xSaveMinimapMenuButton = New System.Windows.Forms.ToolStripMenuItem()
        Me.xLoadMinimapMenuButton = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.RefreshToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.xToolPencilMenuButton = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.xAboutMenuButton = New System.Windows.Forms.ToolStripMenuItem()
        Me.xToolContainer = New System.Windows.Forms.ToolStripContainer()
        Me.xEditAreaPanel = New System.Windows.Forms.Panel()
        Me.xToolsToolStrip = New System.Windows.Forms.ToolStrip()
        Me.xNewToolButton = New System.Windows.Forms.ToolStripButton()
        Me.xLoadToolButton = New System.Windows.Forms.ToolStripButton()
        Me.xSaveToolButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.HelpToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.FillToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.xStatusStrip.SuspendLayout()
        Me.xMenuStrip.SuspendLayout()
        Me.xToolContainer.ContentPanel.SuspendLayout()
        Me.xToolContainer.LeftToolStripPanel.SuspendLayout()
        Me.xToolContainer.SuspendLayout()
        Me.xToolsToolStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'xStatusStrip
        '
        Me.xStatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.xStatusLabel, Me.xStatusProgressBar, Me.xProgressLabel})
        Me.xStatusStrip.Location = New System.Drawing.Point(0, 640)
        Me.xStatusStrip.Name = "xStatusStrip"
        Me.xStatusStrip.Size = New System.Drawing.Size(984, 22)
        Me.xStatusStrip.SizingGrip = False
        Me.xStatusStrip.TabIndex = 0
        Me.xStatusStrip.Text = "StatusStrip1"
        '
        'xStatusLabel
        '
        Me.xStatusLabel.Name = "xStatusLabel"
        Me.xStatusLabel.Size = New System.Drawing.Size(767, 17)
        Me.xStatusLabel.Spring = True
        Me.xStatusLabel.Text = "Not logged in"
        Me.xStatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'xStatusProgressBar
        '
        Me.xStatusProgressBar.Name = "xStatusProgressBar"
        Me.xStatusProgressBar.Size = New System.Drawing.Size(200, 16)
        '
        'xProgressLabel
        '
        Me.xProgressLabel.Name = "xProgressLabel"
        Me.xProgressLabel.Size = New System.Drawing.Size(0, 17)
        '
        'xMenuStrip
        '
        Me.xMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AccountToolStripMenuItem, Me.ConnectionToolStripMenuItem, Me.LevelToolStripMenuItem, Me.ToolsToolStripMenuItem, Me.AboutToolStripMenuItem})
        Me.xMenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.xMenuStrip.Name = "xMenuStrip"
        Me.xMenuStrip.Size = New System.Drawing.Size(984, 24)
        Me.xMenuStrip.TabIndex = 1
        Me.xMenuStrip.Text = "MenuStrip1"
        '
        'AccountToolStripMenuItem
        '
        Me.AccountToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.xLogInMenuButton, Me.xOptionsMenuButton, Me.ToolStripSeparator1, Me.xExitMenuButton})
        Me.AccountToolStripMenuItem.Name = "AccountToolStripMenuItem"
        Me.AccountToolStripMenuItem.Size = New System.Drawing.Size(64, 20)
        Me.AccountToolStripMenuItem.Text = "Account"
        '
        'xLogInMenuButton
        '
        Me.xLogInMenuButton.Name = "xLogInMenuButton"
        Me.xLogInMenuButton.Size = New System.Drawing.Size(116, 22)
        Me.xLogInMenuButton.Text = "Log In"
        '
        'xOptionsMenuButton
        '
        Me.xOptionsMenuButton.Name = "xOptionsMenuButton"
        Me.xOptionsMenuButton.Size = New System.Drawing.Size(116, 22)
        Me.xOptionsMenuButton.Text = "Options"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(113, 6)
        '
        'xExitMenuButton
        '
        Me.xExitMenuButton.Name = "xExitMenuButton"
        Me.xExitMenuButton.Size = New System.Drawing.Size(116, 22)
        Me.xExitMenuButton.Text = "E&xit"
        '
        'ConnectionToolStripMenuItem
        '
        Me.ConnectionToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.xConnectMenuButton, Me.ToolStripSeparator2, Me.xSendChangesMenuButton, Me.xLiveEditMenuButton})
        Me.ConnectionToolStripMenuItem.Name = "ConnectionToolStripMenuItem"
        Me.ConnectionToolStripMenuItem.Size = New System.Drawing.Size(81, 20)
        Me.ConnectionToolStripMenuItem.Text = "Connection"
        '
        'xConnectMenuButton
        '
        Me.xConnectMenuButton.Name = "xConnectMenuButton"
        Me.xConnectMenuButton.Size = New System.Drawing.Size(149, 22)
        Me.xConnectMenuButton.Text = "Connect"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(146, 6)
        '
        'xSendChangesMenuButton
        '
        Me.xSendChangesMenuButton.Name = "xSendChangesMenuButton"
        Me.xSendChangesMenuButton.Size = New System.Drawing.Size(149, 22)
        Me.xSendChangesMenuButton.Text = "Send Changes"
        '
        'xLiveEditMenuButton
        '
        Me.xLiveEditMenuButton.CheckOnClick = True
        Me.xLiveEditMenuButton.Name = "xLiveEditMenuButton"
        Me.xLiveEditMenuButton.Size = New System.Drawing.Size(149, 22)
        Me.xLiveEditMenuButton.Text = "Live Edit"
        '
        'LevelToolStripMenuItem
        '
        Me.LevelToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.xNewMenuButton, Me.ToolStripSeparator5, Me.xLoadLevelMenuButton, Me.xSaveLevelMenuButton, Me.ToolStripSeparator6, Me.xClearMenuButton, Me.MinimapToolStripMenuItem})
        Me.LevelToolStripMenuItem.Name = "LevelToolStripMenuItem"
        Me.LevelToolStripMenuItem.Size = New System.Drawing.Size(46, 20)
        Me.LevelToolStripMenuItem.Text = "Level"
        '
        'xNewMenuButton
        '
        Me.xNewMenuButton.Name = "xNewMenuButton"
        Me.xNewMenuButton.Size = New System.Drawing.Size(152, 22)
        Me.xNewMenuButton.Text = "New"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(149, 6)
        '
        'xLoadLevelMenuButton
        '
        Me.xLoadLevelMenuButton.Name = "xLoadLevelMenuButton"
        Me.xLoadLevelMenuButton.Size = New System.Drawing.Size(152, 22)
        Me.xLoadLevelMenuButton.Text = "Load"
        '
        'xSaveLevelMenuButton
        '
        Me.xSaveLevelMenuButton.Name = "xSaveLevelMenuButton"
        Me.xSaveLevelMenuButton.Size = New System.Drawing.Size(152, 22)
        Me.xSaveLevelMenuButton.Text = "Save"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(149, 6)
        '
        'xClearMenuButton
        '
        Me.xClearMenuButton.Name = "xClearMenuButton"
        Me.xClearMenuButton.Size = New System.Drawing.Size(152, 22)
        Me.xClearMenuButton.Text = "Clear"
        '
        'MinimapToolStripMenuItem
        '
        Me.MinimapToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.xSaveMinimapMenuButton, Me.xLoadMinimapMenuButton, Me.ToolStripSeparator3, Me.RefreshToolStripMenuItem})
        Me.MinimapToolStripMenuItem.Name = "MinimapToolStripMenuItem"
        Me.MinimapToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.MinimapToolStripMenuItem.Text = "Minimap"
        '
        'xSaveMinimapMenuButton
        '
        Me.xSaveMinimapMenuButton.Name = "xSaveMinimapMenuButton"
        Me.xSaveMinimapMenuButton.Size = New System.Drawing.Size(113, 22)
        Me.xSaveMinimapMenuButton.Text = "Save"
        '
        'xLoadMinimapMenuButton
        '
        Me.xLoadMinimapMenuButton.Name = "xLoadMinimapMenuButton"
        Me.xLoadMinimapMenuButton.Size = New System.Drawing.Size(113, 22)
        Me.xLoadMinimapMenuButton.Text = "Load"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(110, 6)
        '
        'RefreshToolStripMenuItem
        '
        Me.RefreshToolStripMenuItem.Name = "RefreshToolStripMenuItem"
        Me.RefreshToolStripMenuItem.Size = New System.Drawing.Size(113, 22)
        Me.RefreshToolStripMenuItem.Text = "Refresh"
        '
        'ToolsToolStripMenuItem
        '
        Me.ToolsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.xToolPencilMenuButton, Me.FillToolStripMenuItem})
        Me.ToolsToolStripMenuItem.Name = "ToolsToolStripMenuItem"
        Me.ToolsToolStripMenuItem.Size = New System.Drawing.Size(48, 20)
        Me.ToolsToolStripMenuItem.Text = "&Tools"
        '
        'xToolPencilMenuButton
        '
        Me.xToolPencilMenuButton.Name = "xToolPencilMenuButton"
        Me.xToolPencilMenuButton.Size = New System.Drawing.Size(152, 22)
        Me.xToolPencilMenuButton.Text = "Pencil"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HelpToolStripMenuItem, Me.ToolStripSeparator4, Me.xAboutMenuButton})
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(52, 20)
        Me.AboutToolStripMenuItem.Text = "About"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(107, 22)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(104, 6)
        '
        'xAboutMenuButton
        '
        Me.xAboutMenuButton.Name = "xAboutMenuButton"
        Me.xAboutMenuButton.Size = New System.Drawing.Size(107, 22)
        Me.xAboutMenuButton.Text = "About"
        '
        'xToolContainer
        '
        '
        'xToolContainer.ContentPanel
        '
        Me.xToolContainer.ContentPanel.Controls.Add(Me.xEditAreaPanel)
        Me.xToolContainer.ContentPanel.Size = New System.Drawing.Size(960, 616)
        Me.xToolContainer.Dock = System.Windows.Forms.DockStyle.Fill
        '
        'xToolContainer.LeftToolStripPanel
        '
        Me.xToolContainer.LeftToolStripPanel.Controls.Add(Me.xToolsToolStrip)
        Me.xToolContainer.LeftToolStripPanel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.xToolContainer.Location = New System.Drawing.Point(0, 24)
        Me.xToolContainer.Name = "xToolContainer"
        Me.xToolContainer.RightToolStripPanelVisible = False
        Me.xToolContainer.Size = New System.Drawing.Size(984, 616)
        Me.xToolContainer.TabIndex = 4
        Me.xToolContainer.Text = "ToolStripContainer3"
        Me.xToolContainer.TopToolStripPanelVisible = False
        '
        'xEditAreaPanel
        '
        Me.xEditAreaPanel.AutoScroll = True
        Me.xEditAreaPanel.BackColor = System.Drawing.SystemColors.Control
        Me.xEditAreaPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.xEditAreaPanel.Location = New System.Drawing.Point(0, 0)
        Me.xEditAreaPanel.Name = "xEditAreaPanel"
        Me.xEditAreaPanel.Size = New System.Drawing.Size(960, 616)
        Me.xEditAreaPanel.TabIndex = 2
        '
        'xToolsToolStrip
        '
        Me.xToolsToolStrip.Dock = System.Windows.Forms.DockStyle.None
        Me.xToolsToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.xNewToolButton, Me.xLoadToolButton, Me.xSaveToolButton, Me.ToolStripSeparator7, Me.toolStripSeparator, Me.HelpToolStripButton})
        Me.xToolsToolStrip.Location = New System.Drawing.Point(0, 3)
        Me.xToolsToolStrip.Name = "xToolsToolStrip"
        Me.xToolsToolStrip.Size = New System.Drawing.Size(24, 115)
        Me.xToolsToolStrip.TabIndex = 1
        Me.xToolsToolStrip.Text = "ToolStrip1"
        '
        'xNewToolButton
        '
        Me.xNewToolButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.xNewToolButton.Image = CType(resources.GetObject("xNewToolButton.Image"), System.Drawing.Image)
        Me.xNewToolButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.xNewToolButton.Name = "xNewToolButton"
        Me.xNewToolButton.Size = New System.Drawing.Size(22, 20)
        Me.xNewToolButton.Text = "&New"
        '
        'xLoadToolButton
        '
        Me.xLoadToolButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.xLoadToolButton.Image = CType(resources.GetObject("xLoadToolButton.Image"), System.Drawing.Image)
        Me.xLoadToolButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.xLoadToolButton.Name = "xLoadToolButton"
        Me.xLoadToolButton.Size = New System.Drawing.Size(22, 20)
        Me.xLoadToolButton.Text = "&Open"
        '
        'xSaveToolButton
        '
        Me.xSaveToolButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.xSaveToolButton.Image = CType(resources.GetObject("xSaveToolButton.Image"), System.Drawing.Image)
        Me.xSaveToolButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.xSaveToolButton.Name = "xSaveToolButton"
        Me.xSaveToolButton.Size = New System.Drawing.Size(22, 20)
        Me.xSaveToolButton.Text = "&Save"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(22, 6)
        '
        'toolStripSeparator
        '
        Me.toolStripSeparator.Name = "toolStripSeparator"
        Me.toolStripSeparator.Size = New System.Drawing.Size(22, 6)
        '
        'HelpToolStripButton
        '
        Me.HelpToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.HelpToolStripButton.Image = CType(resources.GetObject("HelpToolStripButton.Image"), System.Drawing.Image)
        Me.HelpToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.HelpToolStripButton.Name = "HelpToolStripButton"
        Me.HelpToolStripButton.Size = New System.Drawing.Size(22, 20)
        Me.HelpToolStripButton.Text = "He&lp"
        '
        'FillToolStripMenuItem
        '
        Me.FillToolStripMenuItem.Name = "FillToolStripMenuItem"
        Me.FillToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.FillToolStripMenuItem.Text = "Fill"
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 19.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(984, 662)
        Me.Controls.Add(Me.xToolContainer)
        Me.Controls.Add(Me.xStatusStrip)
        Me.Controls.Add(Me.xMenuStrip)
        Me.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MainMenuStrip = Me.xMenuStrip
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MinimumSize = New System.Drawing.Size(655, 595)
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "LevelEditor"
        Me.xStatusStrip.ResumeLayout(False)
        Me.xStatusStrip.PerformLayout()
        Me.xMenuStrip.ResumeLayout(False)
        Me.xMenuStrip.PerformLayout()
        Me.xToolContainer.ContentPanel.ResumeLayout(False)
        Me.xToolContainer.LeftToolStripPanel.ResumeLayout(False)
        Me.xToolContainer.LeftToolStripPanel.PerformLayout()
        Me.xToolContainer.ResumeLayout(False)
        Me.xToolContainer.PerformLayout()
        Me.xToolsToolStrip.ResumeLayout(False)
        Me.xToolsToolStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents xStatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents xMenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents AccountToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents xLogInMenuButton As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents xOptionsMenuButton As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents xExitMenuButton As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConnectionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents xLiveEditMenuButton As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents xToolContainer As System.Windows.Forms.ToolStripContainer
    Friend WithEvents xStatusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents xStatusProgressBar As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents xConnectMenuButton As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents xProgressLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents LevelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents xNewMenuButton As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents xLoadLevelMenuButton As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents xSaveLevelMenuButton As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents xClearMenuButton As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents xAboutMenuButton As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents xToolsToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents xNewToolButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents xLoadToolButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents xSaveToolButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HelpToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents MinimapToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents xSaveMinimapMenuButton As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents xLoadMinimapMenuButton As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RefreshToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents xSendChangesMenuButton As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents xToolPencilMenuButton As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents xEditAreaPanel As System.Windows.Forms.Panel
    Friend WithEvents FillToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
