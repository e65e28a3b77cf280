Public Class LevelEditor
    Inherits UserControl

    Public baseForm As MainForm


    Property MapHeight As Integer
    Property MapWidth As Integer
    Dim MapX As Integer = 0
    Dim MapY As Integer = 0


    Property miniMap As Minimap

    Property world As World

    Property Image As Bitmap = New Bitmap(3200, 3200)

    Property Bricks As Bitmap()

    Property ForceReload As Boolean

    Public isMouseDown As Boolean = False
    Dim lckImage As Object

    Public Sub New()
        lckImage = New Object
    End Sub

    Public Sub New(ByVal base As MainForm)
        lckImage = New Object
        Me.baseForm = base

        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.DoubleBuffer, True)
        Me.AutoSize = True
        ForceReload = True
    End Sub

    Public Sub ResizeMap(ByVal width As Integer, ByVal height As Integer, Optional ByVal writeBlank As Boolean = True)
        System.Windows.Forms.Control.CheckForIllegalCrossThreadCalls = False

        ForceReload = False
        MapWidth = width
        MapHeight = height

        world = New World(width, height)

        ' Each cell is 16 pixels square, so a 100 by 50 map needs a 1600 by 800 bitmap.
        Image = New Bitmap(width * 16, height * 16)
        Me.Size = New Size(width * 16, height * 16)
        miniMap.ResizeMap(width, height)

        If writeBlank = False Then Exit Sub

        SyncLock lckImage
            Dim grfx As Graphics = Graphics.FromImage(Image)

            ' The outer ring becomes brick 9 on layer 0, and the corners are drawn twice. A width
            ' or height under 3 leaves no interior.
            For x As Integer = 0 To width - 1
                DrawBrick(New Block(x, 0, 9, 0), grfx)
                DrawBrick(New Block(x, height - 1, 9, 0), grfx)
            Next

            For y As Integer = 0 To height - 1
                DrawBrick(New Block(0, y, 9, 0), grfx)
                DrawBrick(New Block(width - 1, y, 9, 0), grfx)
            Next

            For x As Integer = 1 To width - 2
                For y As Integer = 1 To height - 2
                    DrawBrick(New Block(x, y, 0, 0), grfx)
                Next
            Next
            grfx.Dispose()
        End SyncLock
        ForceReload = True
        Me.Invalidate()
        miniMap.Invalidate()
    End Sub
    Public Sub LoadMap(ByVal map As World)

        ' Passing False returns before ResizeMap sets ForceReload back to True, so every loaded
        ' brick draws without invalidating.
        ResizeMap(map.width, map.height, False)
        ForceReload = False

        SyncLock lckImage
            Dim grfx As Graphics = Graphics.FromImage(Image)
            For x As Integer = 0 To map.width - 1
                For y As Integer = 0 To map.height - 1
                    For l As Integer = 0 To 1
                        DrawBrick(map.blocks(x)(y)(l), grfx)
                    Next
                Next
            Next
            grfx.Dispose()
        End SyncLock
        ForceReload = True
        miniMap.Invalidate()

        Me.Invalidate()

    End Sub
    Public Sub DrawBrick(ByVal brick As Block)
        SyncLock lckImage
            Dim grfx As Graphics = Graphics.FromImage(Image)
            DrawBrick(brick, grfx)
            grfx.Dispose()
        End SyncLock
    End Sub
    ''' <summary>
    ''' The block's X and Y must lie within the current world size, because they index world.blocks
    ''' directly.
    ''' </summary>
    Private Sub DrawBrick(ByVal _new As Block, ByRef grfx As Graphics)

        Dim brick As Block = world.blocks(_new.X)(_new.Y)(1)
        Dim background As Block


        If _new.Layer = 2 OrElse _new.Layer = 0 Then

            ' A cell whose background is already empty and gets another empty background also
            ' loses its foreground brick.
            If Not (world.blocks(_new.X)(_new.Y)(0).Brick <> 0 = True) Then
                If Not (_new.Brick <> 0 = True) Then
                    If world.blocks(_new.X)(_new.Y)(1).Brick <> 0 = True Then
                        world.blocks(_new.X)(_new.Y)(1) = New Block(_new.X, _new.Y, 0, 1)
                        brick = New Block(_new.X, _new.Y, 0, 1)
                    End If
                End If
            End If
            world.blocks(_new.X)(_new.Y)(0) = _new
            background = _new
        Else
            world.blocks(_new.X)(_new.Y)(1) = _new
            brick = _new
            background = world.blocks(_new.X)(_new.Y)(0)
        End If

        ' The foreground is drawn first, and a nonzero background is then drawn over it, so a
        ' nonzero background hides the foreground.
        grfx.DrawImage(Bricks(brick.Brick), _new.X * 16, _new.Y * 16, 16, 16)

        If background.Brick <> 0 Then

            grfx.DrawImage(Bricks(background.Brick), _new.X * 16, _new.Y * 16, 16, 16)

        End If

        Dim res As Color = miniMap.Colors(background.Brick).Color

        ' A background whose minimap colour is fully transparent shows the foreground brick
        ' instead, or 0 when that brick has no image.
        If res.A = 0 Then
            miniMap.SetPixel(_new.X, _new.Y, If(Bricks(brick.Brick) IsNot Nothing, brick.Brick, 0))
        Else
            miniMap.SetPixel(_new.X, _new.Y, background.Brick)
        End If

        ' Bulk drawing sets ForceReload to False to skip per-cell invalidation, then repaints once
        ' at the end.
        If ForceReload = True Then
            Me.Invalidate(New Rectangle(_new.X * 16, _new.Y * 16, 16, 16))
            miniMap.Invalidate(New Rectangle(_new.X, _new.Y, 1, 1))
        End If
    End Sub

    Protected Overrides Sub OnPaint(e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)

        ' AutoScrollPosition is negative while scrolled, so its absolute value is the offset into
        ' the bitmap.
        Dim offsetX As Integer = Math.Abs(Me.AutoScrollPosition.X) + e.ClipRectangle.X
        Dim offsetY As Integer = Math.Abs(Me.AutoScrollPosition.Y) + e.ClipRectangle.Y

        Try
            e.Graphics.DrawImage(Image, e.ClipRectangle, New Rectangle(New Point(offsetX, offsetY), e.ClipRectangle.Size), GraphicsUnit.Pixel)
        Catch ex As Exception
            Console.WriteLine(ex.ToString())
        End Try

    End Sub

    ''' <summary>
    ''' Only the MainForm constructor sets baseForm. The parameterless one leaves it Nothing.
    ''' </summary>
    Protected Overrides Sub OnMouseDown(e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseDown(e)
        baseForm.SelectedTool.OnMouseDown(e)
    End Sub

    Protected Overrides Sub OnMouseMove(e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseMove(e)
        baseForm.SelectedTool.OnMouseMove(e)
    End Sub

    Protected Overrides Sub OnMouseUp(e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseUp(e)
        baseForm.SelectedTool.OnMouseUp(e)
    End Sub


End Class
Public Class FloodFill
End Class
