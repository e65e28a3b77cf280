''' <summary>
''' Keeps a tile grid (World) and a bitmap drawn at 16 pixels per cell in step, and mirrors each
''' cell onto a minimap as one pixel. ResizeMap or LoadMap builds a fresh World and bitmap. Each
''' cell change then goes through the private DrawBrick, which updates the world's brick and
''' background slots, redraws that cell's square and sets its minimap pixel. imageLock serialises
''' drawing onto Image, and ForceReload is held False during bulk redraws so that invalidation
''' happens once at the end. Mouse events go to the main form's selected tool, and miniMap and
''' Bricks must be assigned before any map is sized or drawn.
''' </summary>
Public Class LevelEditor
    Inherits UserControl

    Public baseForm As MainForm


    Property MapHeight As Integer
    Property MapWidth As Integer
    Dim MapX As Integer = 0
    Dim MapY As Integer = 0


    Property miniMap As Minimap

    Property world As World

    ''' <summary>
    ''' The 3200 by 3200 default is replaced by ResizeMap with a bitmap sized to the map.
    ''' </summary>
    Property Image As Bitmap = New Bitmap(3200, 3200)

    Property Bricks As Bitmap()

    ''' <summary>
    ''' When True, each drawn cell invalidates only its own square on the control and minimap; bulk
    ''' loops clear it and invalidate everything afterwards.
    ''' </summary>
    Property ForceReload As Boolean

    Public isMouseDown As Boolean = False
    Dim imageLock As Object

    Public Sub New()
        imageLock = New Object
    End Sub

    ''' <summary>
    ''' Double buffering plus user painting lets OnPaint copy the visible part of Image in one call
    ''' without flicker.
    ''' </summary>
    Public Sub New(ByVal base As MainForm)
        imageLock = New Object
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

        ' For example, a 25 by 20 map gives a 400 by 320 pixel bitmap and control size.
        Image = New Bitmap(width * 16, height * 16)
        Me.Size = New Size(width * 16, height * 16)
        miniMap.ResizeMap(width, height)

        ' LoadMap passes False because it draws every cell itself.
        If writeBlank = False Then Exit Sub

        SyncLock imageLock
            Dim grfx As Graphics = Graphics.FromImage(Image)

            ' The top and bottom rows are drawn first, then the left and right columns, so each
            ' corner is drawn twice with the same border block.
            For x As Integer = 0 To width - 1
                DrawBrick(New Block(x, 0, World.DEFAULT_BORDER, World.BRICK_LAYER), grfx)
                DrawBrick(New Block(x, height - 1, World.DEFAULT_BORDER, World.BRICK_LAYER), grfx)
            Next

            For y As Integer = 0 To height - 1
                DrawBrick(New Block(0, y, World.DEFAULT_BORDER, World.BRICK_LAYER), grfx)
                DrawBrick(New Block(width - 1, y, World.DEFAULT_BORDER, World.BRICK_LAYER), grfx)
            Next

            ' Interior cells are drawn with brick 0, so every cell of the new bitmap and of the
            ' new World is written once.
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

        ' ResizeMap leaves an empty World of the same size, which is filled again as DrawBrick
        ' stores each of the map's two layers per cell.
        ResizeMap(map.width, map.height, False)
        ForceReload = False

        SyncLock imageLock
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
    ''' <summary>
    ''' Opens its own Graphics under the lock, for single-cell edits from outside.
    ''' </summary>
    Public Sub DrawBrick(ByVal brick As Block)
        SyncLock imageLock
            Dim grfx As Graphics = Graphics.FromImage(Image)
            DrawBrick(brick, grfx)
            grfx.Dispose()
        End SyncLock
    End Sub
    ''' <summary>
    ''' The caller must hold imageLock, and the block's X and Y must lie inside the world, or the
    ''' array lookups fail.
    ''' </summary>
    Private Sub DrawBrick(ByVal newBlock As Block, ByRef grfx As Graphics)

        Dim background As Block = world.blocks(newBlock.X)(newBlock.Y)(World.BACKGROUND_LAYER)
        Dim foreground As Block


        ' Decoration and brick blocks share the BRICK_LAYER slot, so placing one replaces the
        ' other.
        If newBlock.Layer = World.DECORATION_LAYER OrElse newBlock.Layer = World.BRICK_LAYER Then

            ' A cell whose foreground is already empty and gets another empty foreground also
            ' loses its background.
            If world.blocks(newBlock.X)(newBlock.Y)(World.BRICK_LAYER).Brick = 0 Then
                If newBlock.Brick = 0 Then
                    If world.blocks(newBlock.X)(newBlock.Y)(World.BACKGROUND_LAYER).Brick <> 0 Then
                        world.blocks(newBlock.X)(newBlock.Y)(World.BACKGROUND_LAYER) = New Block(newBlock.X, newBlock.Y, 0, World.BACKGROUND_LAYER)
                        background = New Block(newBlock.X, newBlock.Y, 0, World.BACKGROUND_LAYER)
                    End If
                End If
            End If
            world.blocks(newBlock.X)(newBlock.Y)(World.BRICK_LAYER) = newBlock
            foreground = newBlock
        Else
            ' Any other layer replaces only the background, and the stored foreground is kept for
            ' drawing on top.
            world.blocks(newBlock.X)(newBlock.Y)(World.BACKGROUND_LAYER) = newBlock
            background = newBlock
            foreground = world.blocks(newBlock.X)(newBlock.Y)(World.BRICK_LAYER)
        End If

        ' The cell is emptied first, as the eraser's image is fully transparent. The background is
        ' drawn next, and a nonzero foreground is then drawn over it, so a nonzero foreground hides
        ' the background.
        grfx.SetClip(New Rectangle(newBlock.X * 16, newBlock.Y * 16, 16, 16))
        grfx.Clear(Color.Transparent)
        grfx.ResetClip()
        grfx.DrawImage(Bricks(background.Brick), newBlock.X * 16, newBlock.Y * 16, 16, 16)

        If foreground.Brick <> 0 Then

            grfx.DrawImage(Bricks(foreground.Brick), newBlock.X * 16, newBlock.Y * 16, 16, 16)

        End If

        ' The minimap colour is chosen by the foreground brick's number.
        Dim res As Color = miniMap.Colors(foreground.Brick).Color

        ' A foreground whose minimap colour is fully transparent shows the background instead,
        ' or 0 when the background has no image.
        If res.A = 0 Then
            miniMap.SetPixel(newBlock.X, newBlock.Y, If(Bricks(background.Brick) IsNot Nothing, background.Brick, 0))
        Else
            miniMap.SetPixel(newBlock.X, newBlock.Y, foreground.Brick)
        End If

        If ForceReload = True Then
            Me.Invalidate(New Rectangle(newBlock.X * 16, newBlock.Y * 16, 16, 16))
            miniMap.Invalidate(New Rectangle(newBlock.X, newBlock.Y, 1, 1))
        End If
    End Sub

    Protected Overrides Sub OnPaint(e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)

        ' Adds the scroll distance to the clip origin to find the source area in Image; scrolled
        ' 160 pixels right with a clip at x 10, copying starts at Image x 170.
        Dim offsetX As Integer = Math.Abs(Me.AutoScrollPosition.X) + e.ClipRectangle.X
        Dim offsetY As Integer = Math.Abs(Me.AutoScrollPosition.Y) + e.ClipRectangle.Y

        Try
            e.Graphics.DrawImage(Image, e.ClipRectangle, New Rectangle(New Point(offsetX, offsetY), e.ClipRectangle.Size), GraphicsUnit.Pixel)
        Catch ex As Exception
            ' Paint errors are written to the console and do not propagate out of the paint call.
            Console.WriteLine(ex.ToString())
        End Try

    End Sub

    Protected Overrides Sub OnMouseDown(e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseDown(e)
        ' The control only relays mouse events, and the selected tool decides which cells to
        ' change.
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
