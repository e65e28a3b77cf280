''' <summary>
''' Opens the editor as AppStartup does and drives it the way a user's clicks reach it.
''' </summary>
<SetUpFixture>
Public Class UiHelper

    ''' <summary>
    ''' As a SetUpFixture method, this runs once before all the tests in its namespace.
    ''' </summary>
    <OneTimeSetUp>
    Public Sub RunFromSource()
        ' The editor reads bricks.txt from the working directory, as the README's start command sets it.
        Environment.CurrentDirectory = IO.Path.Combine(TestContext.CurrentContext.TestDirectory, "..", "..", "..", "..", "src")
    End Sub

    Public Shared Function OpenEditor() As MainForm
        Dim form = New MainForm()
        form.Show()
        ' Show returns before the editor has finished loading. Pumping until the palette has
        ' buttons and the map has the default width keeps tests from acting on a half-built form.
        Pump(Function() Palette(form).Count > 0 AndAlso EditArea(form).MapWidth = World.DEFAULT_WIDTH)
        Return form
    End Function

    Public Shared Function EditArea(form As MainForm) As LevelEditor
        ' First throws if the panel holds no LevelEditor yet.
        Return form.xEditAreaPanel.Controls.OfType(Of LevelEditor)().First()
    End Function

    Public Shared Function Palette(form As MainForm) As List(Of BrickToolButton)
        ' Palette buttons are gathered from every ToolStrip in the tool container's bottom panel.
        Return form.xToolContainer.BottomToolStripPanel.Controls.OfType(Of ToolStrip)().SelectMany(Function(s) s.Items.OfType(Of BrickToolButton)()).ToList()
    End Function

    ''' <summary>Clicks a palette brick, then presses and drags the pencil over cells (x, y) to (x2, y).</summary>
    Public Shared Sub Paint(form As MainForm, id As Integer, x As Integer, x2 As Integer, y As Integer)
        Palette(form).First(Function(b) b.id = id).PerformClick()
        ' Pixels are cell * 16. For x 2 and y 3 the press lands at (35, 51), inside cell (2, 3),
        ' and the moves then pass the centres (40, 56), (56, 56) and (72, 56) up to x2 = 4.
        form.SelectedTool.OnMouseDown(New MouseEventArgs(MouseButtons.Left, 1, x * 16 + 3, y * 16 + 3, 0))
        For cell = x To x2
            form.SelectedTool.OnMouseMove(New MouseEventArgs(MouseButtons.Left, 0, cell * 16 + 8, y * 16 + 8, 0))
        Next
        form.SelectedTool.OnMouseUp(New MouseEventArgs(MouseButtons.Left, 1, x2 * 16 + 8, y * 16 + 8, 0))
    End Sub

    Public Shared Sub LogIn(form As MainForm, email As String, Optional remember As Boolean = False)
        ' The answer is queued before the click, because the click opens the dialog modally and
        ' blocks until it closes.
        Answer(Of LoginForm)(Sub(d)
                                 d.xEmailTextBox.Text = email
                                 d.xPasswordTextBox.Text = "secret"
                                 d.xRememberCheckBox.Checked = remember
                                 d.xLoginButton.PerformClick()
                             End Sub)
        form.xLogInMenuButton.PerformClick()
    End Sub

    Public Shared Sub Connect(form As MainForm, level As String, editKey As String, live As Boolean)
        Answer(Of ConnectForm)(Sub(d)
                                   d.xLevelTextBox.Text = level
                                   d.xEditTextBox.Text = editKey
                                   d.xLiveCheckBox.Checked = live
                                   d.xConnectButton.PerformClick()
                               End Sub)
        form.xConnectMenuButton.PerformClick()
    End Sub

    Public Shared Sub Pump(done As Func(Of Boolean), Optional seconds As Integer = 20)
        Dim until = DateTime.Now.AddSeconds(seconds)
        While Not done()
            ' The test fails once the given seconds, 20 by default, have passed.
            If DateTime.Now > until Then Assert.Fail("Timed out waiting for the editor")
            ' DoEvents runs the Answer timers and any work queued to the form while the condition
            ' is polled.
            Application.DoEvents()
        End While
    End Sub

    ''' <summary>Answers the next dialog of type T once it shows, as a user would.</summary>
    Public Shared Sub Answer(Of T As Form)(answer As Action(Of T))
        ' A Windows Forms timer ticks on the UI thread, even inside a modal dialog's message loop,
        ' so the answer runs while ShowDialog blocks the caller.
        Dim timer = New Timer() With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   Dim dialog = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) f.Visible AndAlso f.Modal)
                                   If dialog Is Nothing Then Return
                                   ' The timer is disposed before answering so it handles just one
                                   ' dialog; an answer that reopens a dialog needs its own Answer.
                                   timer.Dispose()
                                   answer(dialog)
                               End Sub
        timer.Start()
    End Sub
End Class
