Imports System.IO
Imports System.Threading
Imports Microsoft.VisualBasic.FileIO

Public Class MainForm
    Private Delegate Sub VoidHandler()
    Private _client As ReservedTypeOne
    Private _connection As ReservedTypeTwo
    Private _options As LevelEditorOptions
    Private _levelId As String
    Private _levelCode As String
    Private _miniMap As Minimap
    Private _editArea As LevelEditor
    Private ReadOnly _bricks As Bitmap()
    Private ReadOnly _brickColors As Pen()

    '' The list of brick buttons
    Private ReadOnly _brickButtons As List(Of BrickToolButton)
    Public SelectedBrick As BrickToolButton
    Public SelectedTool As Tool
    Private _isLoggedIn As Boolean
    Private _isConnected As Boolean
    Private _isLiveEdit As Boolean

    Private Const EEConnect As String = "Beta140"
    Private _sync As Synchronizer

    ''' <summary>
    ''' Default constructor
    ''' </summary>
    Public Sub New()
        _levelId = String.Empty
        _levelCode = String.Empty
        _bricks = New Bitmap(700) {}
        _brickColors = New Pen(700) {}
        _brickButtons = New List(Of BrickToolButton)()
        SelectedBrick = Nothing
        SelectedTool = Nothing
        _isLoggedIn = False
        _isConnected = False
        _isLiveEdit = False
        _sync = New Synchronizer
        ' setup the UI.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Handles a click even on the Connect button.  This will either connect to or
    ''' disconnect from a level.
    ''' </summary>
    ''' <param name="sender">The button control</param>
    ''' <param name="e">Event Arguments</param>
    Private Sub ConnectButton_Click(sender As Object, e As EventArgs) Handles xConnectMenuButton.Click
        If _isLoggedIn Then
            If Not _isConnected Then
                Dim dialog = New ConnectForm()
                Do
                    dialog.ShowDialog()
                    If Not dialog.isCancel Then
                        Try
                            If dialog.levelId.Substring(0, 2) <> "PW" AndAlso dialog.levelId.Substring(0, 2) <> "BW" Then
                                dialog.levelId = dialog.levelId.Replace("-", " ")
                            End If
                            _levelId = dialog.levelId
                            _connection = _client.Join(_levelId, EEConnect)
                            _sync = New Synchronizer(_connection)
                            _connection.Send("access", dialog.editKey)
                            AddHandler _sync.ServerBlock, AddressOf _sync_ServerBlock
                            AddHandler _sync.GotWorld, AddressOf _sync_GotWorld
                            AddHandler _sync.SyncUpdate, AddressOf _sync_SyncUpdate
                            _isLiveEdit = dialog.isLive
                            xLiveEditMenuButton.Checked = dialog.isLive
                            _connection.Send("init")
                            xConnectMenuButton.Text = "Disconnect"
                            _isConnected = True
                            WriteConsole("Connected")
                            Exit Do
                        Catch ex As Exception
                            dialog.isError = True
                        End Try
                    Else
                        Return
                    End If
                Loop
            Else
                'Disconnect
                _connection.Disconnect()
                xConnectMenuButton.Text = "Connect"
                _isConnected = False
                WriteConsole("Disconnected")
            End If
        Else
            MessageBox.Show("You must be logged in to connect to a level!")
        End If
    End Sub

    ''' <summary>
    ''' Called when the synchronizer successfully retrieves the world
    ''' </summary>
    ''' <param name="sync">The sender of the event (this sync)</param>
    ''' <param name="newWorld">The level as the server has it</param>
    Private Sub _sync_GotWorld(sync As Synchronizer, newWorld As World)
        If Not _isLiveEdit Then Return
        _editArea.LoadMap(newWorld)
    End Sub

    ''' <summary>
    ''' This method is executed whenever a block is set on the server
    ''' </summary>
    ''' <param name="sender">The client connection</param>
    ''' <param name="block">The block that has been set on the server</param>
    Private Sub _sync_ServerBlock(sender As Synchronizer, block As Block)
        If Not _isLiveEdit Then Return
        _editArea.DrawBrick(block)
    End Sub

    ''' <summary>
    ''' This method handles sync updates and reports the progress
    ''' </summary>
    ''' <param name="sender">The Synchronizer object</param>
    ''' <param name="current">The current number of steps performed</param>
    ''' <param name="total">The total number of sync updates</param>
    Private Sub _sync_SyncUpdate(sender As Synchronizer, current As Integer, total As Integer)
        Dim percent As Integer
        percent = CInt(current / total * 100)
        WriteProgress(current & "/" & total & " (" & percent & "%)")
        SetProgress(percent)
    End Sub

    ''' <summary>
    ''' Sends the local level to the server in the background
    ''' </summary>
    ''' <param name="sender">The button control</param>
    ''' <param name="e">Event Arguments</param>
    Private Sub MenuSendChanges_Click(sender As Object, e As EventArgs) Handles xSendChangesMenuButton.Click
        If Not _isConnected Then
            MessageBox.Show("You must be connected to a level to send changes!")
            Return
        End If
        _sync.ClientWorld = _editArea.world
        Dim syncThread As New Thread(Sub()
                                         Try
                                             _sync.SyncWithClient()
                                         Catch ex As Exception
                                             WriteConsole(ex.Message)
                                         End Try
                                     End Sub)
        syncThread.IsBackground = True
        syncThread.Start()
    End Sub

#Region "Menus"

    Private Delegate Sub StatusTextHandler(value As String)

    ''' <summary>
    ''' Writes a message to the console.  Handles multithreading (of course)
    ''' </summary>
    ''' <param name="message">The message to write</param>
    Private Sub WriteConsole(message As String)
        If InvokeRequired Then
            Dim d As New StatusTextHandler(AddressOf WriteConsole)
            BeginInvoke(d, New Object() {message})
            Return
        End If
        xStatusLabel.Text = message
    End Sub

    ''' <summary>
    ''' Writes to the console the number of resources that the sync client has
    ''' to download/upload plus its progress.  Handles multithreading.
    ''' </summary>
    ''' <param name="value">The value to write</param>
    Private Sub WriteProgress(value As String)
        If InvokeRequired Then
            Dim d As New StatusTextHandler(AddressOf WriteProgress)
            BeginInvoke(d, New Object() {value})
            Return
        End If
        xProgressLabel.Text = value
    End Sub

    Private Delegate Sub ProgressValueHandler(value As Integer)
    ''' <summary>
    ''' Sets the progress bar's progress (as a percentage).  Handles multithreading.
    ''' </summary>
    ''' <param name="value">A number from 0 to 100 as a percentage</param>
    Private Sub SetProgress(value As Integer)
        If InvokeRequired Then
            Dim d As New ProgressValueHandler(AddressOf SetProgress)
            BeginInvoke(d, New Object() {value})
            Return
        End If
        xStatusProgressBar.Value = value
    End Sub

    ''' <summary>
    ''' Sets the style of the progress bar.
    ''' </summary>
    ''' <param name="marquee">If true, then the style will be Marquee</param>
    Private Sub SetProgressStyle(marquee As Boolean)
        If InvokeRequired Then
            Dim d As New MarqueeHandler(AddressOf SetProgressStyle)
            BeginInvoke(d, New Object() {marquee})
            Return
        End If

        If marquee Then
            xStatusProgressBar.Style = ProgressBarStyle.Marquee
        Else
            xStatusProgressBar.Style = ProgressBarStyle.Continuous
        End If
    End Sub

    Private Delegate Sub MarqueeHandler(marquee As Boolean)
    ''' <summary>
    ''' Handles a click event on the Log In/Out button.  This will log in or out of
    ''' the user's account.
    ''' </summary>
    ''' <param name="sender">The button control</param>
    ''' <param name="e">Event Arguments</param>
    Private Sub LogInButton_Click(sender As Object, e As EventArgs) Handles xLogInMenuButton.Click
        If _isLoggedIn Then
            ' It's time to log OFF!
            _client = Nothing
            _isLoggedIn = False
            xLogInMenuButton.Text = "&Log in"
            WriteConsole("Not logged in")
        Else
            ' It's time to log ON!
            Dim loginDialog = New LoginForm() With {.IsRemembered = My.Settings.Remember}
            If My.Settings.Remember Then
                loginDialog.Email = My.Settings.Username
                Try
                    loginDialog.Password = System.Text.Encoding.UTF8.GetString(ProtectedData.Unprotect(Convert.FromBase64String(My.Settings.Password), Nothing, DataProtectionScope.CurrentUser))
                Catch ex As Exception
                    ' A password stored unencrypted, or by another user, is typed again.
                End Try
            End If

            Do
                loginDialog.ShowDialog()
                If Not loginDialog.IsCancel Then
                    WriteConsole("Logging in...")
                    Try
                        _client = New ReservedTypeOne(loginDialog.Email, loginDialog.Password)
                        If loginDialog.IsRemembered Then
                            My.Settings.Remember = True
                            My.Settings.Username = loginDialog.Email
                            My.Settings.Password = Convert.ToBase64String(ProtectedData.Protect(System.Text.Encoding.UTF8.GetBytes(loginDialog.Password), Nothing, DataProtectionScope.CurrentUser))
                            My.Settings.Save()
                        Else
                            My.Settings.Remember = False
                        End If
                        xToolContainer.BottomToolStripPanel.Controls.Clear()
                        GeneratePaletteTabs(False)
                        ResizeTabContainer(_editArea.MapWidth, _editArea.MapHeight)
                        _isLoggedIn = True
                        xLogInMenuButton.Text = "&Log out"
                        WriteConsole("Logged in")
                        Return
                    Catch ex As Exception
                        MessageBox.Show(ex.ToString())
                        loginDialog.IsInvalid = True
                    End Try

                    ' Sets the login status
                    _isLoggedIn = False
                    WriteConsole("Not logged in")
                Else
                    ' AGGH something went wrong, so we'd better move on.
                    Return
                End If
            Loop
        End If
    End Sub
    Private Sub MenuPencil_Click(sender As Object, e As EventArgs) Handles xToolPencilMenuButton.Click
        SelectedTool = New ToolPencil(_editArea)
    End Sub

    ''' <summary>
    ''' Performs post-construction of the form.  Here, we load some resources (lbs and images) and perform some
    ''' initialization tasks for individual controls.
    ''' </summary>
    ''' <param name="sender">The form at its current state</param>
    ''' <param name="e">Event Arguments</param>
    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim backgroundThread As New Thread(AddressOf InitializeBackgrounds)

        'Initialize all images and FOLDERS for bricks
        ' Texture images for the map editor
        xEditAreaPanel.AutoScroll = True
        xEditAreaPanel.AutoScrollMinSize = New Size(100, 100)
        _editArea = New LevelEditor(Me)
        xEditAreaPanel.Controls.Add(_editArea)
        _miniMap = New Minimap()
        _editArea.miniMap = _miniMap
        xToolContainer.ContentPanel.Controls.Add(_miniMap)
        _miniMap.BringToFront()

        SelectedTool = New ToolPencil(_editArea)
        ' Started last: the thread resizes _editArea, which must exist by then.
        backgroundThread.IsBackground = True
        backgroundThread.Start()
    End Sub

    ''' <summary>
    ''' Initializes ALL background images, as well as loads all the bricks
    ''' </summary>
    Private Sub InitializeBackgrounds()
        Dim parser = New TextFieldParser("bricks.txt")
        parser.TextFieldType = FieldType.Delimited
        parser.Delimiters = New String() {","}

        While Not parser.EndOfData
            Try
                Dim line As String() = parser.ReadFields()
                If line.Length = 2 Then
                    'File formatting check
                    Dim id As Integer = 0
                    Dim success = Integer.TryParse(line(0), id)
                    If success Then
                        'Integer conversion check
                        Dim brickColor As Color
                        If line(1).Length = 6 Then
                            'Attempt hex conversion
                            Dim colorStr = line(1)
                            brickColor = ColorTranslator.FromHtml("#" & colorStr)
                        Else
                            'Attempt decimal conversion
                            Dim colorInt As UInteger = 0
                            UInteger.TryParse(line(1), colorInt)
                            If colorInt = 0 AndAlso line(1).Length = 1 Then
                                'This is an eraser
                                brickColor = Color.FromArgb(0)
                                'Alpha zero black
                            Else
                                'Convert to hex
                                Dim colorStr = colorInt.ToString("X")
                                brickColor = ColorTranslator.FromHtml("#" & colorStr)
                            End If
                        End If
                        _brickColors(id) = New Pen(brickColor)
                        Dim brickImg As Bitmap
                        'Attempt to load brick image
                        If My.Computer.FileSystem.FileExists("bricks/" & id & ".png") Then
                            brickImg = New Bitmap("bricks/" & id & ".png")
                        Else
                            'If image not found...
                            brickImg = New Bitmap(16, 16)
                            Using g As Graphics = Graphics.FromImage(brickImg), brush As New SolidBrush(brickColor)
                                g.FillRectangle(brush, 0, 0, 16, 16)
                            End Using
                        End If
                        _bricks(id) = brickImg
                    End If
                End If
            Catch ex As Exception
                Console.WriteLine(ex.ToString())
                'Ignore!
            End Try
        End While
        parser.Close()
        ResizeTabContainer(200, 200)
        Invoke(New ToolbarHandler(AddressOf GeneratePaletteTabs), New Object() {True})
    End Sub

    Private Delegate Sub ToolbarHandler(ByVal clearControls As Boolean)
    ''' <summary>
    ''' Does the leg work of generating the palette.
    ''' </summary>
    Private Sub GeneratePaletteTabs(Optional ByVal clearControls As Boolean = False)
        '' Read in a text file to get the brick info
        Dim parser As TextFieldParser = New TextFieldParser("bricks.txt")
        parser.TextFieldType = FieldType.Delimited
        parser.Delimiters = New String() {","}

        Dim categoryName As String = String.Empty
        Dim categoryNumber As Integer = 0
        ' Read in the bricks by line
        Dim currTool As ToolStrip = New ToolStrip()

        Dim concatOldStrip = False

        Dim finalBricks(5) As List(Of ToolStrip)

        For count As Integer = 0 To 5
            finalBricks(count) = New List(Of ToolStrip)()
        Next count

        ' Mark EndOfData
        Do While (Not parser.EndOfData)
            Try
                ' Read in the fields
                Dim currentRow As String() = parser.ReadFields()
                Select Case currentRow.Length
                    Case 3
                        If currTool.Items.Count > 0 AndAlso Not concatOldStrip Then
                            finalBricks(categoryNumber).Add(currTool)
                            Console.WriteLine("Adding " & categoryName & " to " & categoryNumber.ToString())
                        End If

                        currTool = New ToolStrip()
                        categoryName = currentRow(0)
                        Int32.TryParse(currentRow(1), categoryNumber)
                    Case 2
                        Dim nr As Integer = 0
                        Dim success = Integer.TryParse(currentRow(0), nr)
                        If success Then
                            'Add new brick to current toolstrip
                            Dim newBrick = New BrickToolButton(nr, _bricks(nr), Me)
                            If nr = 0 Then
                                newBrick.Checked = True
                                SelectedBrick = newBrick
                            End If
                            _brickButtons.Add(newBrick)
                            currTool.Items.Add(newBrick)
                        Else
                            If currTool.Items.Count > 0 AndAlso Not concatOldStrip Then
                                'Adds the items to the appropriate category
                                finalBricks(categoryNumber).Add(currTool)
                                Console.WriteLine("Adding " & categoryName & " to " & categoryNumber.ToString())
                            End If

                            concatOldStrip = False

                            ' Add the palette tabs with a selection of bricks
                            currTool = New ToolStrip()
                            categoryName = currentRow(0)
                            Int32.TryParse(currentRow(1), categoryNumber)

                        End If
                End Select
            Catch ex As Exception
                Console.WriteLine(ex.ToString())
                ' Do nothing on exception.
            End Try
        Loop
        parser.Close()
        If currTool.Items.Count > 0 AndAlso Not concatOldStrip Then
            finalBricks(categoryNumber).Add(currTool)
            Console.WriteLine("Adding " & categoryName & " to " & categoryNumber.ToString())
        End If

        'Build the actual palette
        For row As Integer = 0 To 5
            Dim listToolStrips As List(Of ToolStrip) = finalBricks(row)
            listToolStrips.Reverse()

            For Each categoryStrip As ToolStrip In listToolStrips
                xToolContainer.BottomToolStripPanel.Join(categoryStrip, row)
            Next
        Next
    End Sub

    Private Sub MenuExit_Click(sender As Object, e As EventArgs) Handles xExitMenuButton.Click
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Starts a new, empty level
    ''' </summary>
    ''' <param name="sender">Parent object</param>
    ''' <param name="e">Event Args</param>
    Private Sub MenuNew_Click(sender As Object, e As EventArgs) Handles xNewMenuButton.Click, xNewToolButton.Click
        Dim newLevelDialog = New NewLevelForm()
        newLevelDialog.ShowDialog()
        If newLevelDialog.isCancel Then Return
        _editArea.ResizeMap(newLevelDialog.levelWidth, newLevelDialog.levelHeight, True)
    End Sub

    ''' <summary>
    ''' Loads a level from a save file
    ''' </summary>
    ''' <param name="sender">Parent object</param>
    ''' <param name="e">Event Args</param>
    Private Sub MenuLoadLevel_Click(sender As Object, e As EventArgs) Handles xLoadLevelMenuButton.Click, xLoadToolButton.Click
        Dim loadLevelPicker = New OpenFileDialog()
        loadLevelPicker.CheckFileExists = True
        loadLevelPicker.CheckPathExists = True
        loadLevelPicker.Filter = "LevelEditor Save Files|*.xml|EEdtior Save Files|*.eelevel|EE Animator Save Files|*.sav|All Files|*.*"
        loadLevelPicker.ShowDialog()
        If String.IsNullOrEmpty(loadLevelPicker.FileName) Then Return
        Dim converter = New WorldConverter(loadLevelPicker.FileName, Nothing)
        ResizeTabContainer(converter.currWorld.width, converter.currWorld.height)
        _editArea.LoadMap(converter.currWorld)
    End Sub

    ''' <summary>
    ''' Saves the current level to a save file
    ''' </summary>
    ''' <param name="sender">Parent object</param>
    ''' <param name="e">Event Args</param>
    Private Sub MenuSaveLevel_Click(sender As Object, e As EventArgs) Handles xSaveLevelMenuButton.Click, xSaveToolButton.Click
        Dim saveLevelPicker = New SaveFileDialog()
        saveLevelPicker.CheckPathExists = True
        saveLevelPicker.Filter = "LevelEditor Save Files|*.xml|EEdtior Save Files|*.eelevel|EE Animator Save Files|*.sav|All Files|*.*"
        saveLevelPicker.ShowDialog()
        If String.IsNullOrEmpty(saveLevelPicker.FileName) Then Return
        If Not My.Computer.FileSystem.FileExists(saveLevelPicker.FileName) Then File.Create(saveLevelPicker.FileName).Dispose()
        Dim converter = New WorldConverter(_editArea.world)
        converter.Save(saveLevelPicker.FileName, Nothing)
    End Sub

    #Region "Minimap"

    ''' <summary>
    ''' Loads a minimap image
    ''' </summary>
    ''' <param name="sender">Parent object</param>
    ''' <param name="e">Event Args</param>
    Private Sub MenuLoadMiniMap_Click(sender As Object, e As EventArgs) Handles xLoadMinimapMenuButton.Click
        'Let user pick which minimap to open
        Dim loadMiniMapPicker = New OpenFileDialog()
        loadMiniMapPicker.Filter = "Minimap image|*.png|All files|*.*"
        loadMiniMapPicker.ShowDialog()
        If Not String.IsNullOrEmpty(loadMiniMapPicker.FileName) Then
            Dim converter = New WorldConverter(loadMiniMapPicker.FileName, _brickColors)
            ResizeTabContainer(converter.currWorld.width, converter.currWorld.height)
            _editArea.LoadMap(converter.currWorld)
            'Load all the tile data from the minimap
        End If
    End Sub

    ''' <summary>
    ''' Saves this current level to a png
    ''' </summary>
    ''' <param name="sender">Parent object</param>
    ''' <param name="e">Event Args</param>
    Private Sub MenuSaveMiniMap_Click(sender As Object, e As EventArgs) Handles xSaveMinimapMenuButton.Click
        'Save current level to file
        Dim saveMiniMapPicker = New SaveFileDialog()
        saveMiniMapPicker.ShowDialog()
        If Not String.IsNullOrEmpty(saveMiniMapPicker.FileName) Then
            Dim converter = New WorldConverter()
            converter.Save(saveMiniMapPicker.FileName, _editArea.miniMap.Image)
        End If
    End Sub

#End Region
#End Region


    ''' <summary>
    ''' Sets the size of the tab container
    ''' </summary>
    ''' <param name="width">The width to set this form</param>
    ''' <param name="height">The height to set this form</param>
    Private Sub ResizeTabContainer(width As Integer, height As Integer)
        If InvokeRequired Then
            Dim d As New MapSizeHandler(AddressOf ResizeTabContainer)
            Invoke(d, New Object() {width, height})
            Return
        End If
        _editArea.Bricks = _bricks
        _editArea.miniMap.Colors = _brickColors
        _editArea.ResizeMap(width, height, True)
    End Sub

    Private Delegate Sub MapSizeHandler(width As Integer, height As Integer)
    Public Sub SetSelectedBrick(id As Integer)
        SelectedBrick.Checked = False
        For Each brick As BrickToolButton In _brickButtons
            If brick.id = id Then
                SelectedBrick = brick
            End If
        Next
    End Sub
#Region "Delegates"
    Private Sub MenuClear_Click(sender As Object, e As EventArgs) Handles xClearMenuButton.Click
        _editArea.ResizeMap(_editArea.MapWidth, _editArea.MapHeight, True)
    End Sub
    Private Sub MenuLiveEdit_Click(sender As Object, e As EventArgs) Handles xLiveEditMenuButton.Click
        _isLiveEdit = Not _isLiveEdit
    End Sub
#End Region
End Class
