''' <summary>
''' Drives the editor's log-in, connect, live-edit and send-changes paths against the in-process
''' GameServer, with a second Synchronizer connection acting as another user who writes to or reads
''' back the same level. Each test gets a fresh level id, so the server's shared level table gives
''' it an empty 200 x 200 level bordered with brick 9. The first connection to send "access" fixes
''' that level's edit key. OtherUser and ConnectLive both use "key", so either may edit, while a
''' connection with any other key has its block messages dropped. Console output is captured so that
''' tests can wait for what the editor prints.
''' </summary>
Public Class ConnectionTests
    Private _form As MainForm
    Private _level As String
    Private _console As IO.StringWriter
    Private _printer As IO.TextWriter
    Private _stdout As IO.TextWriter

    <SetUp>
    Public Sub Open()
        _form = UiHelper.OpenEditor()
        ' The server keeps its levels in one shared table for the whole run, so a new Guid gives
        ' each test a level no other test has touched.
        _level = "PW" & Guid.NewGuid().ToString("N")
        _stdout = Console.Out
        _console = New IO.StringWriter()
        ' The Synchronized wrapper locks on itself for each write, and Printed takes that same
        ' lock.
        _printer = IO.TextWriter.Synchronized(_console)
        Console.SetOut(_printer)
    End Sub

    <TearDown>
    Public Sub Close()
        ' The real console comes back before the form is disposed, so later output does not go to
        ' this test's writer.
        Console.SetOut(_stdout)
        _form.Dispose()
        ' Remember-me saves the address and password into user settings that outlive the run.
        ' Clearing and saving them keeps the next test's log-in dialog from being prefilled.
        Dim settings = Global.LevelEditor.My.MySettings.Default
        settings.Remember = False
        settings.Username = ""
        settings.Password = ""
        settings.Save()
    End Sub

    ''' <summary>What the editor printed; read under the writer's own lock, as the sync thread may be writing.</summary>
    Private Function Printed() As String
        SyncLock _printer
            Return _console.ToString()
        End SyncLock
    End Function

    ''' <summary>Another user's view of the level: a second connection's Synchronizer after its init.</summary>
    Private Function OtherUser() As Synchronizer
        Dim connection = New ReservedTypeOne("other@example.org", "secret").Join(_level, "Beta140")
        Dim sync = New Synchronizer(connection)
        ' "access" goes before "init" so the edit right is settled first; on a fresh level this
        ' key becomes the level's edit key.
        connection.Send("access", "key")
        ' Send, Receive and Deliver all run on this thread, so the init reply has already reached
        ' the Synchronizer when this returns.
        connection.Send("init")
        Return sync
    End Function

    ''' <summary>Another user sends the changes of a world made from the empty level.</summary>
    Private Function Place(world As World, x As Integer, y As Integer, brick As Integer) As World
        ' The block is set on layer 0 of the given world. Reusing a world across calls keeps its
        ' earlier placements, so only the new cell differs from what the server already holds.
        world.blocks(x)(y)(0) = New Block(x, y, brick, 0)
        Dim other = OtherUser()
        other.ClientWorld = world
        ' The server relays each block it accepts to every connection that asked for the init, the
        ' editor's included.
        other.SyncWithClient()
        Return world
    End Function

    ''' <summary>Clicks the menu item, closes the dialog it shows and gives that dialog's type name.</summary>
    Private Function DialogShownBy(item As ToolStripItem) As String
        Dim shown As Form = Nothing
        ' Answer is armed before the click because PerformClick does not return until the modal
        ' dialog is closed.
        UiHelper.Answer(Of Form)(Sub(d)
                                     shown = d
                                     d.Close()
                                 End Sub)
        item.PerformClick()
        Return shown.GetType().Name
    End Function

    Private Sub ConnectLive()
        UiHelper.LogIn(_form, "ann@example.org")
        ' Live is on, so blocks relayed by the server are drawn in the editor as they arrive.
        UiHelper.Connect(_form, _level, "key", True)
    End Sub

    <Test>
    Public Sub LogInAndOut()
        UiHelper.LogIn(_form, "ann@example.org")
        Assert.That({_form.xStatusLabel.Text, _form.xLogInMenuButton.Text}, [Is].EqualTo({"Logged in", "&Log out"}))
        ' The log-in item toggles: once logged in, clicking it logs out.
        _form.xLogInMenuButton.PerformClick()
        Assert.That({_form.xStatusLabel.Text, _form.xLogInMenuButton.Text}, [Is].EqualTo({"Not logged in", "&Log in"}))
    End Sub

    <Test>
    Public Sub LogInRefusesAnAddressWithoutAtAndAnEmptyPasswordThenTakesGuest()
        Dim refused As New List(Of Boolean)
        ' All three clicks run inside one dialog. The first two must leave it open with the faulty
        ' field's label red, and the third, with a password, closes it.
        UiHelper.Answer(Of LoginForm)(Sub(d)
                                          d.xEmailTextBox.Text = "ann"
                                          d.xPasswordTextBox.Text = "secret"
                                          d.xLoginButton.PerformClick()
                                          refused.Add(d.Visible AndAlso d.xEmailLabel.ForeColor = Color.Red)
                                          d.xEmailTextBox.Text = "guest"
                                          d.xPasswordTextBox.Text = ""
                                          d.xLoginButton.PerformClick()
                                          ' "guest" is accepted as an address even though it has
                                          ' no @, so only the password label should be red.
                                          refused.Add(d.Visible AndAlso d.xPasswordLabel.ForeColor = Color.Red AndAlso d.xEmailLabel.ForeColor <> Color.Red)
                                          d.xPasswordTextBox.Text = "secret"
                                          d.xLoginButton.PerformClick()
                                      End Sub)
        _form.xLogInMenuButton.PerformClick()
        Assert.That(refused, [Is].EqualTo({True, True}))
        Assert.That(_form.xStatusLabel.Text, [Is].EqualTo("Logged in"))
    End Sub

    <Test>
    Public Sub RememberMeFillsInTheNextLogIn()
        UiHelper.LogIn(_form, "bob@example.org", True)
        ' Logging out keeps the remembered values, and the next log-in dialog is expected to open
        ' with them filled in.
        _form.xLogInMenuButton.PerformClick()
        Dim shown As String() = Nothing
        UiHelper.Answer(Of LoginForm)(Sub(d)
                                          shown = {d.xEmailTextBox.Text, d.xPasswordTextBox.Text, d.xRememberCheckBox.Checked.ToString()}
                                          d.xLoginButton.PerformClick()
                                      End Sub)
        _form.xLogInMenuButton.PerformClick()
        Assert.That(shown, [Is].EqualTo({"bob@example.org", "secret", "True"}))
        ' Remember-me must not keep the password in the settings as typed.
        Assert.That(Global.LevelEditor.My.MySettings.Default.Password, Does.Not.Contain("secret"))
    End Sub

    <Test>
    Public Sub ConnectNeedsALogIn()
        Assert.That(DialogShownBy(_form.xConnectMenuButton), [Is].EqualTo("MessageBoxForm"))
        Assert.That(_form.xConnectMenuButton.Text, [Is].EqualTo("Connect"))
    End Sub

    <Test>
    Public Sub ConnectDrawsTheLevelFromTheServer()
        ' The brick is placed before the editor connects, so it can reach the editor only through
        ' the init reply, which carries each cell's brick, layer, x and y.
        Place(New World(200, 200), 5, 6, 11)
        ConnectLive()
        Assert.That({_form.xStatusLabel.Text, _form.xConnectMenuButton.Text}, [Is].EqualTo({"Connected", "Disconnect"}))
        Assert.That(UiHelper.EditArea(_form).world.blocks(5)(6)(0).Brick, [Is].EqualTo(11))
    End Sub

    <Test>
    Public Sub AOneLetterLevelShowsTheDialogAgainWithTheError()
        UiHelper.LogIn(_form, "ann@example.org")
        Dim errorShown = False
        UiHelper.Answer(Of ConnectForm)(Sub(d)
                                            d.xLevelTextBox.Text = "A"
                                            ' The nested Answer is armed inside the first because
                                            ' the refused level reopens a second ConnectForm, and
                                            ' the first timer is already disposed by then.
                                            UiHelper.Answer(Of ConnectForm)(Sub(again)
                                                                                errorShown = again.xErrorLabel.Visible
                                                                                again.xCancelButton.PerformClick()
                                                                            End Sub)
                                            d.xConnectButton.PerformClick()
                                        End Sub)
        _form.xConnectMenuButton.PerformClick()
        Assert.That(errorShown)
        ' A refused level leaves the status at Logged in, not Connected.
        Assert.That(_form.xStatusLabel.Text, [Is].EqualTo("Logged in"))
    End Sub

    <Test>
    Public Sub LiveEditDrawsServerBlocksOnlyWhileOn()
        ConnectLive()
        Dim world = Place(New World(200, 200), 5, 6, 11)
        ' The test waits until the first relayed brick is drawn before turning live edit off, so
        ' that relay cannot land afterwards.
        UiHelper.Pump(Function() UiHelper.EditArea(_form).world.blocks(5)(6)(0).Brick = 11)
        ' With live edit off, the next relayed block, brick 12 at (7, 6), must leave the editor's
        ' cell empty.
        _form.xLiveEditMenuButton.PerformClick()
        Place(world, 7, 6, 12)
        Application.DoEvents()
        Assert.That(UiHelper.EditArea(_form).world.blocks(7)(6)(0).Brick, [Is].EqualTo(0))
    End Sub

    <Test>
    Public Sub SendChangesSendsTheDifferingCellsUntilTheServerHasTheLevel()
        ConnectLive()
        ' Three cells of brick 11 on layer 0 (x 2 to 4, row 3) and two cells of background 500 on
        ' layer 1 (x 2 to 3, row 6) make the 5 cells counted in 5/5.
        UiHelper.Paint(_form, 11, 2, 4, 3)
        UiHelper.Paint(_form, 500, 2, 3, 6)
        _form.xSendChangesMenuButton.PerformClick()
        UiHelper.Pump(Function() Printed().Contains("Sync finished") AndAlso _form.xProgressLabel.Text = "5/5 (100%)")
        Assert.That(_form.xStatusProgressBar.Value, [Is].EqualTo(100))
        ' A second send counts only the cells changed since the first.
        UiHelper.Paint(_form, 12, 6, 7, 3)
        _form.xSendChangesMenuButton.PerformClick()
        UiHelper.Pump(Function() _form.xProgressLabel.Text = "2/2 (100%)")
        ' A fresh connection's init shows what the server now holds. It must match the editor on
        ' both layers of all 40,000 cells.
        Dim server = OtherUser().ServerWorld
        For x = 0 To 199
            For y = 0 To 199
                Assert.That({server.blocks(x)(y)(0).Brick, server.blocks(x)(y)(1).Brick}, [Is].EqualTo({UiHelper.EditArea(_form).world.blocks(x)(y)(0).Brick, UiHelper.EditArea(_form).world.blocks(x)(y)(1).Brick}))
            Next
        Next
    End Sub

    <Test>
    Public Sub SendChangesStopsWhenTheServerTakesNoBlock()
        ' This connection claims the fresh level's edit key first. The editor's "wrong" key then
        ' gets no edit right, and the server drops every block it sends without a reply.
        OtherUser()
        UiHelper.LogIn(_form, "ann@example.org")
        UiHelper.Connect(_form, _level, "wrong", True)
        UiHelper.Paint(_form, 11, 2, 4, 3)
        _form.xSendChangesMenuButton.PerformClick()
        ' No block is relayed back, yet the sync is expected to end rather than wait.
        UiHelper.Pump(Function() Printed().Contains("Sync finished"))
        ' The painted stroke covered x 2 to 4 on row 3. Cell (3, 3) is read from a new
        ' connection's copy of the server level.
        Assert.That(OtherUser().ServerWorld.blocks(3)(3)(0).Brick, [Is].EqualTo(0))
    End Sub

    <Test>
    Public Sub SendChangesNeedsAConnectionToALevelOfTheSameSize()
        ' Without a log-in, a message box is shown instead of a send.
        Assert.That(DialogShownBy(_form.xSendChangesMenuButton), [Is].EqualTo("MessageBoxForm"))
        UiHelper.LogIn(_form, "ann@example.org")
        ' The connection is not live, and the level is then replaced by a 25 x 25 one while the
        ' server's stays 200 x 200.
        UiHelper.Connect(_form, _level, "key", False)
        UiHelper.Answer(Of NewLevelForm)(Sub(d)
                                             d.xSmallRadioButton.Checked = True
                                             d.xCreateButton.PerformClick()
                                         End Sub)
        _form.xNewMenuButton.PerformClick()
        _form.xSendChangesMenuButton.PerformClick()
        UiHelper.Pump(Function() _form.xStatusLabel.Text = "Incompatible world sizes")
    End Sub

    <Test>
    Public Sub DisconnectEndsTheConnection()
        ConnectLive()
        ' Clicking the same item while connected disconnects.
        _form.xConnectMenuButton.PerformClick()
        Assert.That({_form.xStatusLabel.Text, _form.xConnectMenuButton.Text}, [Is].EqualTo({"Disconnected", "Connect"}))
        ' The client's Disconnect raises Disconnected with a reason, which the editor is expected
        ' to print after this prefix.
        Assert.That(Printed(), Does.Contain("Disconnected: "))
    End Sub

    <Test>
    Public Sub PacketsBecomeBlocksByTheirType()
        ' Each packet type has its own field order. Coin doors and sounds give x, y, brick, num;
        ' portals add dir, num and dest after the brick; block messages put the layer first.
        Dim door = Block.FromPacket(New Message("coindoor", 4, 5, 43, 10))
        Dim sound = Block.FromPacket(New Message("sound", 6, 7, 77, 3))
        Dim portal = Block.FromPacket(New Message("portal", 8, 9, 242, 1, 2, 3))
        Dim brick = Block.FromPacket(New Message("block", 1, 10, 11, 500))
        Assert.That({door.X, door.Y, door.Brick, door.Num}, [Is].EqualTo({4, 5, 43, 10}))
        Assert.That({sound.X, sound.Y, sound.Brick, sound.Num}, [Is].EqualTo({6, 7, 77, 3}))
        Assert.That({portal.X, portal.Y, portal.Brick, portal.Dir, portal.Num, portal.Dest}, [Is].EqualTo({8, 9, 242, 1, 2, 3}))
        Assert.That({brick.Layer, brick.X, brick.Y, brick.Brick}, [Is].EqualTo({1, 10, 11, 500}))
        ' A message type that is not a block gives Nothing.
        Assert.That(Block.FromPacket(New Message("chat", "hello")), [Is].Null)
    End Sub
End Class
