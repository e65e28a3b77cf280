''' <summary>
''' Paints the selected brick onto the tile under the mouse, both on press and while dragging,
''' through the editor's DrawBrick.
''' </summary>
Public Class ToolPencil
    Inherits Tool
    Public Sub New(base As LevelEditor)
        MyBase.New(base)

    End Sub
    Public Overrides Sub OnMouseDown(e As MouseEventArgs)
        If baseEditor.baseForm.SelectedBrick Is Nothing Then Return
        baseEditor.isMouseDown = True 'so it knows to start painting
        ' Pixel coordinates are divided by 16 to give the tile; a press at 40,20 paints tile 2,1.
        Console.WriteLine((e.X \ 16) & "-" & (e.Y \ 16))
        Dim brick = New Block((e.X \ 16), e.Y \ 16, baseEditor.baseForm.SelectedBrick.id, 0)
        ' Ids from BACKGROUND_START up go to the background layer.
        If brick.Brick >= World.BACKGROUND_START Then
            brick.Layer = World.BACKGROUND_LAYER
        End If
        baseEditor.DrawBrick(brick)
    End Sub

    Public Overrides Sub OnMouseMove(e As MouseEventArgs)
        If baseEditor.baseForm.SelectedBrick Is Nothing Then Return
        ' Only a press with a brick selected sets isMouseDown, so a drag without a selection
        ' paints nothing.
        If baseEditor.isMouseDown Then
            Dim brick = New Block((e.X \ 16), e.Y \ 16, baseEditor.baseForm.SelectedBrick.id, 0)
            If brick.Brick >= World.BACKGROUND_START Then
                brick.Layer = World.BACKGROUND_LAYER
            End If
            baseEditor.DrawBrick(brick)

        End If


    End Sub

    Public Overrides Sub OnMouseUp(e As MouseEventArgs)
        ' Clears the flag even when no brick is selected, ending any drag.
        baseEditor.isMouseDown = False
    End Sub
End Class
