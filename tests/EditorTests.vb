''' <summary>
''' Checks the editor's own editing with no server: the start-up palette, border and minimap, brick
''' picking, pencil strokes on the two layers, new-level sizes, clearing and exit. Each test opens a
''' fresh MainForm and drives it through UiHelper. It then reads the LevelEditor's world and the
''' pixels of its image and minimap, where a cell is 16 pixels in the edit area and one pixel on the
''' minimap.
''' </summary>
Public Class EditorTests
    Private _form As MainForm

    <SetUp>
    Public Sub Open()
        _form = UiHelper.OpenEditor()
    End Sub

    <TearDown>
    Public Sub Close()
        _form.Dispose()
    End Sub

    Private ReadOnly Property Area As LevelEditor
        Get
            Return UiHelper.EditArea(_form)
        End Get
    End Property

    <Test>
    Public Sub StartShowsPaletteBorderedLevelAndMinimap()
        Assert.That(UiHelper.Palette(_form).Select(Function(b) b.id), Does.Contain(0).And.Contain(9).And.Contain(500))
        Dim world = Area.world
        Assert.That({world.width, world.height}, [Is].EqualTo({200, 200}))
        ' Cells on the edges of both axes hold brick 9, while an inner cell is empty.
        Assert.That({world.blocks(0)(5)(0).Brick, world.blocks(199)(199)(0).Brick, world.blocks(5)(0)(0).Brick, world.blocks(5)(5)(0).Brick}, [Is].EqualTo({9, 9, 9, 0}))
        Dim map = Area.miniMap
        ' The minimap sits 225 pixels in from the right and bottom edges of its parent's client
        ' area.
        Assert.That(map.Location, [Is].EqualTo(New Point(map.Parent.ClientSize.Width - 225, map.Parent.ClientSize.Height - 225)))
        ' Minimap pixel (0, 5) is border cell (0, 5), since there is one pixel per cell.
        Assert.That(map.Image.GetPixel(0, 5).ToArgb(), [Is].EqualTo(ColorTranslator.FromHtml("#808080").ToArgb()))
    End Sub

    <Test>
    Public Sub PickingABrickSelectsItAndUnchecksTheLast()
        Dim buttons = UiHelper.Palette(_form)
        ' The brick selected at start is the one the next assertion expects to be unchecked.
        Dim empty = _form.SelectedBrick
        buttons.First(Function(b) b.id = 11).PerformClick()
        Assert.That(_form.SelectedBrick.id, [Is].EqualTo(11))
        Assert.That(_form.SelectedBrick.Checked And Not empty.Checked)
    End Sub

    <Test>
    Public Sub PencilPaintsBricksAndBackgroundsOnTheirLayersAndTheMinimap()
        UiHelper.Paint(_form, 11, 2, 4, 3)
        UiHelper.Paint(_form, 500, 2, 3, 6)
        Dim blocks = Area.world.blocks
        ' The stroke covers x 2 to 4 inclusive, so cell 5 stays empty.
        Assert.That({blocks(2)(3)(0).Brick, blocks(4)(3)(0).Brick, blocks(5)(3)(0).Brick}, [Is].EqualTo({11, 11, 0}))
        ' Background 500 lands on layer 1 and leaves layer 0 empty.
        Assert.That({blocks(3)(6)(0).Brick, blocks(3)(6)(1).Brick}, [Is].EqualTo({0, 500}))
        Assert.That(Area.miniMap.Image.GetPixel(4, 3).ToArgb(), [Is].EqualTo(ColorTranslator.FromHtml("#C81E1E").ToArgb()))
        Assert.That(Area.miniMap.Image.GetPixel(3, 6).ToArgb(), [Is].EqualTo(ColorTranslator.FromHtml("#283C64").ToArgb()))
    End Sub

    <Test>
    Public Sub ErasingBricksAndBackgroundsShowsEmptyCells()
        ' The centre of untouched cell (7, 5) serves as the reference for an empty cell: 7 * 16 +
        ' 8 = 120 and 5 * 16 + 8 = 88.
        Dim empty = Area.Image.GetPixel(7 * 16 + 8, 5 * 16 + 8)
        UiHelper.Paint(_form, 500, 6, 6, 5)
        UiHelper.Paint(_form, 11, 5, 6, 5)
        ' Brick 0 painted over a brick, and then over a lone background, must both bring back the
        ' empty look.
        UiHelper.Paint(_form, 0, 5, 6, 5)
        UiHelper.Paint(_form, 0, 6, 6, 5)
        Assert.That({Area.Image.GetPixel(5 * 16 + 8, 5 * 16 + 8), Area.Image.GetPixel(6 * 16 + 8, 5 * 16 + 8)}, [Is].EqualTo({empty, empty}))
    End Sub

    <Test>
    Public Sub ToolsPencilSelectsANewPencil()
        Dim last = _form.SelectedTool
        _form.xToolPencilMenuButton.PerformClick()
        ' The menu must select a fresh pencil instance, not the one already selected.
        Assert.That(_form.SelectedTool, [Is].InstanceOf(Of ToolPencil)().And.Not.SameAs(last))
    End Sub

    <TestCase("xSmallRadioButton", 25, 25)>
    <TestCase("xMediumRadioButton", 50, 50)>
    <TestCase("xLargeRadioButton", 100, 100)>
    <TestCase("xNormalRadioButton", 200, 200)>
    <TestCase("xUltraRadioButton", 636, 50)>
    <TestCase("xGreatRadioButton", 400, 200)>
    <TestCase("xWideRadioButton", 400, 50)>
    <TestCase("xTallRadioButton", 100, 400)>
    Public Sub NewLevelTakesThePresetSize(radio As String, width As Integer, height As Integer)
        UiHelper.Answer(Of NewLevelForm)(Sub(d)
                                             DirectCast(d.Controls.Find(radio, True)(0), RadioButton).Checked = True
                                             d.xCreateButton.PerformClick()
                                         End Sub)
        _form.xNewMenuButton.PerformClick()
        ' Border brick 9 in the far corner (width - 1, height - 1) shows the world was built and
        ' bordered at that size; note that the Ultra preset is 636 x 50.
        Assert.That({Area.world.width, Area.world.height, Area.world.blocks(width - 1)(height - 1)(0).Brick}, [Is].EqualTo({width, height, 9}))
    End Sub

    <Test>
    Public Sub NewLevelTakesATypedSizeAndCancelKeepsTheLevel()
        UiHelper.Answer(Of NewLevelForm)(Sub(d)
                                             d.xCustomRadioButton.Checked = True
                                             d.xWidthTextBox.Text = "30"
                                             d.xHeightTextBox.Text = "20"
                                             d.xCreateButton.PerformClick()
                                         End Sub)
        _form.xNewToolButton.PerformClick()
        ' The minimap is as many pixels wide as the world has cells.
        Assert.That({Area.world.width, Area.world.height, Area.miniMap.Width}, [Is].EqualTo({30, 20, 30}))
        Dim world = Area.world
        UiHelper.Answer(Of NewLevelForm)(Sub(d) d.xCancelButton.PerformClick())
        _form.xNewMenuButton.PerformClick()
        ' Cancel keeps the very same World object.
        Assert.That(Area.world, [Is].SameAs(world))
    End Sub

    <Test>
    Public Sub ClearEmptiesTheLevelAndKeepsItsBorder()
        UiHelper.Paint(_form, 11, 2, 4, 3)
        UiHelper.Paint(_form, 500, 2, 2, 6)
        _form.xClearMenuButton.PerformClick()
        Dim blocks = Area.world.blocks
        ' Clear keeps the size and the border and empties both layers.
        Assert.That({blocks(3)(3)(0).Brick, blocks(2)(6)(1).Brick, blocks(0)(3)(0).Brick, Area.world.width}, [Is].EqualTo({0, 0, 9, 200}))
    End Sub

    ''' <summary>
    ''' NUnit runs this test on a thread of its own.
    ''' </summary>
    <Test, RequiresThread>
    Public Sub ExitClosesTheEditor()
        _form.xExitMenuButton.PerformClick()
        ' The form may finish closing after the click returns, so the test pumps until it is
        ' hidden.
        UiHelper.Pump(Function() Not _form.Visible)
    End Sub
End Class
