''' <summary>
''' Round-trips worlds through WorldConverter files in a temp folder: XML, eelevel and sav levels,
''' Animator sav imports and PNG minimaps. Painted builds a 30 x 20 world with bricks on both
''' layers, one of them at the far corner, and three blocks carrying a Num. Bricks flattens a world
''' to its bricks in x, y, layer order, so two worlds compare cell by cell. Animator files are
''' written by hand with a chosen header, so the version check and both known layouts can be driven.
''' </summary>
Public Class WorldConverterTests
    Private _path As String

    <SetUp>
    Public Sub MakeFolder()
        _path = IO.Path.Combine(IO.Path.GetTempPath(), "LevelEditorTests")
        ' CreateDirectory does nothing when the folder exists, so every test and run shares it;
        ' each test deletes its own files first.
        IO.Directory.CreateDirectory(_path)
    End Sub

    ''' <summary>Saves as MenuSaveLevel_Click does: the file is made first when missing.</summary>
    Private Shared Sub Save(world As World, file As String)
        If Not IO.File.Exists(file) Then IO.File.Create(file).Dispose()
        Dim converter = New WorldConverter(world)
        converter.Save(file, Nothing)
    End Sub

    Private Shared Function Painted() As World
        Dim world = New World(30, 20)
        world.blocks(3)(4)(0) = New Block(3, 4, 11, 0)
        world.blocks(29)(19)(0) = New Block(29, 19, 12, 0)
        world.blocks(3)(4)(1) = New Block(3, 4, 500, 1)
        world.blocks(6)(2)(1) = New Block(6, 2, 505, 1)
        ' Bricks 43, 78 and 83 carry Nums 5, 6 and 7.
        world.blocks(7)(8)(0) = New Block(7, 8, 43, 0, 5)
        world.blocks(8)(8)(0) = New Block(8, 8, 78, 0, 6)
        world.blocks(9)(8)(0) = New Block(9, 8, 83, 0, 7)
        Return world
    End Function

    Private Shared Function Bricks(world As World) As Integer()
        ' The order is x, then y, then layer, so a 30 x 20 world gives 1,200 entries.
        Return (From x In Enumerable.Range(0, world.width) From y In Enumerable.Range(0, world.height) From z In {0, 1} Select world.blocks(x)(y)(z).Brick).ToArray()
    End Function

    <TestCase("level.xml")>
    <TestCase("level.eelevel")>
    <TestCase("level.sav")>
    Public Sub SavedLevelLoadsBackAndCanBeSavedOver(name As String)
        Dim file = IO.Path.Combine(_path, name)
        ' File.Delete does not fail on a missing file, so each run starts without the file.
        IO.File.Delete(file)
        Dim world = Painted()
        Save(world, file)
        Dim loaded = New WorldConverter(file, Nothing).currWorld
        Assert.That({loaded.width, loaded.height}, [Is].EqualTo({30, 20}))
        ' Loading must restore the size and every brick on both layers.
        Assert.That(Bricks(loaded), [Is].EqualTo(Bricks(world)))
        ' Loading let go of the file, so saving over it works.
        world.blocks(5)(5)(0) = New Block(5, 5, 13, 0)
        ' This saves over the very file just read from.
        Save(world, file)
        Assert.That(Bricks(New WorldConverter(file, Nothing).currWorld), [Is].EqualTo(Bricks(world)))
    End Sub

    <TestCase("new.eelevel")>
    <TestCase("new.sav")>
    Public Sub SavingMakesAMissingFileAndCutsALongerOne(name As String)
        Dim file = IO.Path.Combine(_path, name)
        Dim fresh = IO.Path.Combine(_path, "fresh" & name)
        IO.File.Delete(file)
        IO.File.Delete(fresh)
        Dim big = New WorldConverter(New World(60, 40))
        ' The 60 x 40 world first writes a larger file.
        big.Save(file)
        Dim small = New WorldConverter(Painted())
        small.Save(file)
        small.Save(fresh)
        ' A save over the bigger file must end at the same length as a save into a new file, so
        ' none of the old content is left past the end.
        Assert.That(New IO.FileInfo(file).Length, [Is].EqualTo(New IO.FileInfo(fresh).Length))
    End Sub

    <Test>
    Public Sub SavKeepsTheNumOfCoinDoorsAndSounds()
        Dim file = IO.Path.Combine(_path, "nums.sav")
        Save(Painted(), file)
        Dim loaded = New WorldConverter(file, Nothing).currWorld
        ' Cells (7, 8), (8, 8) and (9, 8) must keep their Nums 5, 6 and 7 through the sav round
        ' trip.
        Assert.That({loaded.blocks(7)(8)(0).Num, loaded.blocks(8)(8)(0).Num, loaded.blocks(9)(8)(0).Num}, [Is].EqualTo({5, 6, 7}))
    End Sub

    ''' <summary>Writes a 3 x 2 Animator save: the back layer first, then the front, row by row.</summary>
    Private Function WriteAnimator(header As String, v05 As Boolean) As String
        Dim file = IO.Path.Combine(_path, "animator.sav")
        Using bw = New IO.BinaryWriter(IO.File.Create(file))
            ' BinaryWriter writes these ASCII characters one byte each.
            bw.Write(header.ToCharArray())
            ' V05 has two extra shorts before the size, while V04 has one extra short after it.
            If v05 Then bw.Write(CShort(1)) : bw.Write(CShort(2))
            bw.Write(CShort(3))
            bw.Write(CShort(2))
            If Not v05 Then bw.Write(CShort(0))
            ' The back layer comes first, row 0 then row 1, then the front layer the same way:
            ' back row 0 is 244, 127, 249 and front row 0 is 139, 127, 137.
            For Each id As Short In {244, 127, 249, 127, 127, 127, 139, 127, 137, 127, 140, 127}
                bw.Write(id)
            Next
        End Using
        Return file
    End Function

    <TestCase("ANIMATOR SAV V04", False)>
    <TestCase("ANIMATOR SAV V05", True)>
    Public Sub AnimatorSavesLoadThroughTheirIds(header As String, v05 As Boolean)
        Dim loaded = New WorldConverter(WriteAnimator(header, v05), Nothing).currWorld
        Assert.That({loaded.width, loaded.height}, [Is].EqualTo({3, 2}))
        ' On the back layer, 244 at (0, 0) is expected as background 500, 249 at (2, 0) as 505,
        ' and 127 as empty.
        Assert.That({loaded.blocks(0)(0)(1).Brick, loaded.blocks(2)(0)(1).Brick, loaded.blocks(1)(0)(1).Brick}, [Is].EqualTo({500, 505, 0}))
        ' On the front layer, 139 at (0, 0) is expected as brick 11, 137 at (2, 0) as 9, 140 at
        ' (1, 1) as 12, and 127 at (0, 1) as empty.
        Assert.That({loaded.blocks(0)(0)(0).Brick, loaded.blocks(2)(0)(0).Brick, loaded.blocks(1)(1)(0).Brick, loaded.blocks(0)(1)(0).Brick}, [Is].EqualTo({11, 9, 12, 0}))
    End Sub

    <Test>
    Public Sub OtherAnimatorVersionsAreNotSupported()
        Dim file = WriteAnimator("ANIMATOR SAV V03", False)
        Dim load As TestDelegate = Sub()
                                       Dim unused = New WorldConverter(file, Nothing)
                                   End Sub
        ' Any other header must throw with a message that says "not supported".
        Assert.That(load, Throws.Exception.With.Message.Contains("not supported"))
    End Sub

    <Test>
    Public Sub MinimapSavesAsPngAndLoadsBackByColour()
        Dim form = UiHelper.OpenEditor()
        Try
            UiHelper.Paint(form, 11, 2, 4, 3)
            UiHelper.Paint(form, 500, 2, 3, 6)
            Dim area = UiHelper.EditArea(form)
            Dim file = IO.Path.Combine(_path, "minimap.png")
            Dim saver = New WorldConverter()
            ' A converter made without a world saves the minimap image passed to it.
            saver.Save(file, area.miniMap.Image)
            ' Loading matches each pixel against the minimap's colours to get back a brick, one
            ' pixel per cell.
            Dim loaded = New WorldConverter(file, area.miniMap.Colors).currWorld
            Assert.That({loaded.width, loaded.height}, [Is].EqualTo({200, 200}))
            ' Expected: brick 11 at (3, 3), background 500 on layer 1 at (3, 6), border 9 at (0,
            ' 9), and an empty inner cell at (9, 9).
            Assert.That({loaded.blocks(3)(3)(0).Brick, loaded.blocks(3)(6)(1).Brick, loaded.blocks(0)(9)(0).Brick, loaded.blocks(9)(9)(0).Brick}, [Is].EqualTo({11, 500, 9, 0}))
        Finally
            ' The form is disposed in Finally so a failed assertion does not leave it open.
            form.Dispose()
        End Try
    End Sub
End Class
